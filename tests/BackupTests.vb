' WELVOVIA's jobs through Form1 as the program shows it. Salir only calls End, which would end the
' test run, so it has no test.
Public Class BackupTests
    Inherits Prueba

    Private ReadOnly Carpeta As String = IO.Path.Combine(Datos, "respaldos") & "/"

    ' By default the connection file as RegistroSidope's DSNCrFile writes it.
    Private Function Abrir(Optional ByVal Lineas As String() = Nothing) As WELVOVIA.Form1
        IO.File.WriteAllLines(Dsn, If(Lineas, {"[ODBC]", "DRIVER=SQL Server", "UID=sa", "PWd=clave", "Network=TCP", "LANGUAGE=Español", "DATABASE=SIDOPE", "WSID=EQUIPO", "APP=Sistema operativo Microsoft® Windows®", "SERVER=EQUIPO\SQLEXPRESS"}))
        Dim Pantalla As New WELVOVIA.Form1
        Pantalla.Show()
        Return Pantalla
    End Function

    Private Shared Function Contar(ByVal Base As String, ByVal Sql As String) As Integer
        Try
            Return Filas(Base, Sql).Count
        Catch
            Return -1
        End Try
    End Function

    <Xunit.Fact>
    Public Sub AbreLaConexionYListaLosRespaldosGuardados()
        Abrir()
        Xunit.Assert.Single(Mensajes)
        Xunit.Assert.Empty(Filas("master", "SELECT * FROM DBBACKUP"))
        Ejecutar("master", "INSERT INTO DBBACKUP (NOM_BACKUP,DIR_BACKUP) VALUES ('SIDOPE','/respaldos/')")
        Dim Pantalla = Abrir()
        Xunit.Assert.Equal({"EQUIPO", "SQLEXPRESS", "sa", "clave"}, {Pantalla.NomServer, Pantalla.cInstanciaSQL, Pantalla.cUserConexion, Pantalla.cUserPassword})
        Xunit.Assert.Equal({"SIDOPE"}, Pantalla.cboBaseDatos.Items.Cast(Of String)())
        Xunit.Assert.Equal("/respaldos/", Pantalla.txtRutaGuardar.Text)
        Xunit.Assert.Equal({"C:\Backup\", "D:\Backup\", "E:\Backup\", "F:\Backup\", "G:\Backup\", "H:\Backup\", "I:\Backup\"}, Pantalla.txtRutaGuardar.Items.Cast(Of String)())
        Xunit.Assert.Equal("Conexion OK", Mensajes.Last())

        ' SERVER before WSID and with lines after it, and the password's key in upper case.
        Pantalla = Abrir({"[ODBC]", "SERVER=EQUIPO\SQLEXPRESS", "UID=sa", "PWD=clave", "WSID=EQUIPO", "DATABASE=SIDOPE"})
        Xunit.Assert.Equal({"EQUIPO", "SQLEXPRESS", "sa", "clave"}, {Pantalla.NomServer, Pantalla.cInstanciaSQL, Pantalla.cUserConexion, Pantalla.cUserPassword})
    End Sub

    <Xunit.Fact>
    Public Sub SinCrFileAvisaDelProblema()
        Dim Pantalla As New WELVOVIA.Form1
        Pantalla.Show()
        Xunit.Assert.StartsWith("Se presento un problema al leer el archivo: ", Mensajes(0))
        Xunit.Assert.Contains("CrFile.dsn", Mensajes(0))
        ' The connection with no server fails next: that is shown too, and the screen stays open.
        Xunit.Assert.Equal(2, Mensajes.Count)
        Xunit.Assert.True(Pantalla.Visible)
    End Sub

    <Xunit.Fact>
    Public Sub RespaldaLaBaseYGuardaSuCarpeta()
        CrearTienda()
        Dim Pantalla = Abrir()
        Pantalla.cboBaseDatos.Text = "SIDOPE"
        Pantalla.txtRutaGuardar.Text = Carpeta
        ' The second click, on the same screen, backs up to the same folder.
        For Each Vez As Integer In {1, 2}
            Pantalla.btnBackup.PerformClick()
            Xunit.Assert.Equal(Carpeta, Pantalla.txtRutaGuardar.Text)
            Dim Fila = Filas("master", "SELECT * FROM DBBACKUP").Single()
            Xunit.Assert.Equal({"SIDOPE", Carpeta}, {Fila("NOM_BACKUP").Value, Fila("DIR_BACKUP").Value})
            ' The update stores the hour that the file's name holds.
            Dim Nombre As String = "SIDOPE-" & Today.ToString("dd-MM-yyyy") & "-" & If(Vez = 2, Fila("HORA").Value, "*") & ".bak"
            Xunit.Assert.True(Esperar(Function() IO.Directory.GetFiles(Carpeta, Nombre).Any(Function(f) New IO.FileInfo(f).Length > 0)))
        Next
    End Sub

    <Xunit.Fact>
    Public Sub ElijeElArchivoARestaurar()
        Dim Pantalla = Abrir()
        Archivo = IO.Path.Combine(Datos, "SIDOPE.bak")
        IO.File.WriteAllText(Archivo, "")
        Dialogo = Pantalla.OpenFileDialog1
        Pantalla.btnRutaRestaurar.PerformClick()
        Xunit.Assert.Equal("SQL Backup Files|*.bak", Pantalla.OpenFileDialog1.Filter)
        Xunit.Assert.Equal(Archivo, Pantalla.txtRutaRestaurar.Text)
    End Sub

    <Xunit.Fact>
    Public Sub RestauraLaBaseSoloSiSeConfirma()
        CrearTienda()
        Ejecutar("SIDOPE", "INSERT INTO DIVISA (TIPO_DIVI) VALUES ('USD')")
        Dim Respaldo As String = IO.Path.Combine(Datos, "SIDOPE.bak")
        Ejecutar("master", "BACKUP DATABASE [SIDOPE] TO DISK='" & Respaldo & "'")
        Ejecutar("SIDOPE", "DELETE FROM DIVISA")
        Dim Pantalla = Abrir()
        Pantalla.cboBaseDatos.Text = "SIDOPE"
        Pantalla.txtRutaRestaurar.Text = Respaldo

        Respuesta = DialogResult.No
        Pantalla.btnRestaurar.PerformClick()
        Xunit.Assert.Equal(0, Contar("SIDOPE", "SELECT * FROM DIVISA"))

        Respuesta = DialogResult.Yes
        Pantalla.btnRestaurar.PerformClick()
        Xunit.Assert.True(Esperar(Function() Contar("SIDOPE", "SELECT * FROM DIVISA") = 1))

        ' A backup file that is not there drops nothing.
        Pantalla.txtRutaRestaurar.Text = IO.Path.Combine(Datos, "otro.bak")
        Pantalla.btnRestaurar.PerformClick()
        Xunit.Assert.Equal(1, Contar("SIDOPE", "SELECT * FROM DIVISA"))

        ' With no database left to drop, the drop fails and the restore still runs.
        Ejecutar("master", "DROP DATABASE [SIDOPE]")
        Pantalla.txtRutaRestaurar.Text = Respaldo
        Pantalla.btnRestaurar.PerformClick()
        Xunit.Assert.True(Esperar(Function() Contar("SIDOPE", "SELECT * FROM DIVISA") = 1))
    End Sub
End Class
