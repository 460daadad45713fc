<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' RegistroSidope's jobs through Form2 as the program shows it. Closing the screen only calls End,
' which would end the test run, so it has no test.
Public Class RegistroTests
    Inherits Prueba

    ''' <summary>
    ''' Fills every enabled box, leaving the box at index Vacio empty (-1 leaves none), then clicks
    ''' Button1 and returns the form for checks.
    ''' </summary>
    Private Function Registrar(Optional ByVal Vacio As Integer = -1) As RegistroSidope.Form2
        Dim Pantalla As New RegistroSidope.Form2
        Pantalla.Show()
        Llenar(Pantalla, Vacio)
        Pantalla.Button1.PerformClick()
        Return Pantalla
    End Function

    ''' <summary>
    ''' The eight boxes in screen order; each index matches a value in Llenar and an error text in
    ''' the required-field test.
    ''' </summary>
    Private Shared Function Campos(ByVal Pantalla As RegistroSidope.Form2) As TextBox()
        Return {Pantalla.TextBox1, Pantalla.TextBox2, Pantalla.TextBox3, Pantalla.TextBox4, Pantalla.TextBox5, Pantalla.TextBox6, Pantalla.TextBox7, Pantalla.TextBox8}
    End Function

    Private Shared Sub Llenar(ByVal Pantalla As RegistroSidope.Form2, ByVal Vacio As Integer)
        ' The apostrophe in O'NEIL checks that the name reaches the SQL intact; the seventh value
        ' is empty, and that box is not one the form requires.
        Dim Valores = {"001", "002", "OPTICA O'NEIL", "J-12345678", "AV. PRINCIPAL", "0212", "", "CARACAS"}
        For i As Integer = 0 To 7
            ' Disabled boxes, which Form2 locks for a company already registered, keep their text.
            If Campos(Pantalla)(i).Enabled Then Campos(Pantalla)(i).Text = If(i = Vacio, "", Valores(i))
        Next
    End Sub

    Private Shared Function Catalogos() As Dictionary(Of String, Integer)
        ' Rows per catalogue table, so two calls can be compared to show whether anything was
        ' seeded again.
        Return {"CONTROL", "CARGOS", "COLOR", "EMPL", "CLAVE", "ACCESO", "DBBACKUP", "DIVISA", "FECHA", "IVA", "ORIREPE", "PRODUCTO", "NOM_CATE", "SALIDAS", "SICAURE", "SIMOTIVO", "SUMON", "TABCAUSA", "TASACAM", "TIPOPRO"}.ToDictionary(Function(t) t, Function(t) Filas("SIDOPE", "SELECT * FROM " & t).Count)
    End Function

    <Xunit.Fact>
    Public Sub LaEmpresaRegistradaLlenaYBloqueaLosCampos()
        CrearTienda()
        Ejecutar("SIDOPE", "INSERT INTO CONTROL (COD_SUC,NRO_SUC,NOM_SUC,RIF_SUC,DIR_SUC,TLF_SUC,TLF_SUC1,CIU_SUC) VALUES ('001','002','OPTICA','J-1','AV 1','0212','0414','CARACAS')")
        Dim Pantalla As New RegistroSidope.Form2
        Pantalla.Show()
        Xunit.Assert.Equal({"001", "002", "OPTICA", "J-1", "AV 1", "0212", "0414", "CARACAS"}, Campos(Pantalla).Select(Function(c) c.Text))
        Xunit.Assert.DoesNotContain(Campos(Pantalla), Function(c) c.Enabled)
    End Sub

    <Xunit.Fact>
    Public Sub RegistraLaEmpresaSuLicenciaYLosCatalogosUnaVez()
        CrearTienda()
        ' Configuracion's fields are shared by the whole run, so the settings are set to known
        ' values only around Registrar and then put back.
        Dim Claves = {RegistroSidope.Configuracion.ClaveSidope, RegistroSidope.Configuracion.ClaveDemo}
        RegistroSidope.Configuracion.ClaveSidope = "clave-1"
        RegistroSidope.Configuracion.ClaveDemo = "clave-2"
        Dim Pantalla = Registrar()
        RegistroSidope.Configuracion.ClaveSidope = Claves(0)
        RegistroSidope.Configuracion.ClaveDemo = Claves(1)
        Xunit.Assert.Equal("Base de datos configurada de forma satisfactoria", Mensajes(0))
        Xunit.Assert.False(Pantalla.TextBox1.Visible)
        Xunit.Assert.Equal("001", Pantalla.lblCodSuc.Text)
        Dim Control = Filas("SIDOPE", "SELECT * FROM CONTROL").Single()
        Xunit.Assert.Equal({"001", "002", "OPTICA O'NEIL", "CARACAS"}, {Control("COD_SUC").Value, Control("NRO_SUC").Value, Control("NOM_SUC").Value, Control("CIU_SUC").Value})
        Xunit.Assert.Equal("O", Filas("SIDOPE", "SELECT * FROM ACCESO WHERE USUARIO = '00002'").Single()("PENALEMP").Value)
        ' The two users' passwords are the settings'.
        Xunit.Assert.Equal({"clave-1", "clave-2"}, Filas("SIDOPE", "SELECT * FROM CLAVE ORDER BY USUARIO").Select(Function(f) f("CLAVE").Value))
        Dim Sembrados = Catalogos()
        ' Every catalogue must have been seeded with at least one row.
        Xunit.Assert.DoesNotContain(0, Sembrados.Values)

        ' The licence: the last adapter's MAC without colons, and each hex digit as its pair.
        Dim Adaptadores = New WbemScripting.SWbemServices().ExecQuery("Select * from Win32_NetworkAdapterConfiguration where IPEnabled=TRUE")
        Dim Mac As String = If(Adaptadores.Count = 0, "", Adaptadores.Last().MACAddress.Replace(":", ""))
        ' Each hex digit indexes the table; a MAC of 0A:1B becomes 0A1B, then A0, A6, B1, B7 for
        ' positions 0, 10, 1 and 11.
        Dim Pares As String = String.Concat(Mac.Select(Function(d) {"A0", "B1", "C2", "D3", "E4", "F5", "A6", "B7", "C8", "D9", "A6", "B7", "C8", "D9", "E4", "F5"}(Convert.ToInt32(d.ToString(), 16))))
        ' Single also checks that the registration wrote just one licence row into master.
        Dim Licencia = Filas("master", "SELECT * FROM spt_fallback_dbs").Single()
        Xunit.Assert.Equal({"OPTICA O'NEIL", "J-12345678", "D", Mac, Pares}, {Licencia("xserautorize").Value, Licencia("xserlegit").Value, Licencia("xsersta").Value, Licencia("xserlic").Value, Licencia("xsereg").Value})

        ' A second registration on the same instance writes CONTROL again and nothing else.
        Ejecutar("SIDOPE", "DELETE FROM CONTROL")
        Registrar()
        Xunit.Assert.Equal(Sembrados, Catalogos())
        Xunit.Assert.Single(Filas("master", "SELECT * FROM spt_fallback_dbs"))
        Xunit.Assert.Contains("Base de datos configurada de forma satisfactoria", Mensajes.Skip(1))

        ' A catalogue that cannot be written stops the registration: no success, and the code box stays.
        Ejecutar("SIDOPE", "DELETE FROM CONTROL")
        ' The registration writes TIPOPRO's rows too, so with the table gone it fails and its
        ' message must name TIPOPRO.
        Ejecutar("SIDOPE", "DROP TABLE TIPOPRO")
        Pantalla = Registrar()
        Xunit.Assert.Contains("TIPOPRO", Mensajes.Last())
        Xunit.Assert.True(Pantalla.TextBox1.Visible)
        Xunit.Assert.True(Pantalla.Visible)
    End Sub

    <Xunit.Fact>
    Public Sub CadaCampoObligatorioVacioDetieneElRegistro()
        CrearTienda()
        Dim Pantalla As New RegistroSidope.Form2
        Pantalla.Show()
        Pantalla.Button1.PerformClick()
        ' The first click, with every box empty, puts an error on the six required boxes and none
        ' on the sixth and seventh.
        Xunit.Assert.Equal({"Ingrese código de empresa de 3 caracteres, este datos es obligatorio", "Ingrese número de empresa de 3 dígitos, este datos es obligatorio", "Ingrese nombre de empresa, este datos es obligatorio", "Ingrese identificación de empresa, este datos es obligatorio", "Ingrese dirección de empresa, este datos es obligatorio", "", "", "Ingrese ciudad, este datos es obligatorio"}, Campos(Pantalla).Select(Function(c) Pantalla.Erroricono.GetError(c)))
        ' Six more clicks, each with one required box empty; with the first click that makes seven
        ' messages.
        For Each Vacio As Integer In {0, 1, 2, 3, 4, 7}
            Llenar(Pantalla, Vacio)
            Pantalla.Button1.PerformClick()
        Next
        Xunit.Assert.Equal(Enumerable.Repeat("Falta ingresar algunos datos", 7), Mensajes)
        Xunit.Assert.Empty(Filas("SIDOPE", "SELECT * FROM CONTROL"))
        ' A registration that fails validation writes no CrFile.dsn.
        Xunit.Assert.False(IO.File.Exists(Dsn))
    End Sub

    <Xunit.Fact>
    Public Sub LaEmpresaYaConfiguradaNoEscribeNadaYSigue()
        CrearTienda()
        ' CONTROL already holds a company, which is the case where registration writes nothing.
        Ejecutar("SIDOPE", "INSERT INTO CONTROL (COD_SUC,NRO_SUC,NOM_SUC,RIF_SUC,DIR_SUC,CIU_SUC) VALUES ('001','002','OPTICA','J-1','AV 1','CARACAS')")
        Registrar()
        ' The total of 1 is CONTROL's own row, so no catalogue was seeded.
        Xunit.Assert.Equal(1, Catalogos().Values.Sum())
        ' spt_fallback_dbs was never created in master, so reading it throws.
        Xunit.Assert.ThrowsAny(Of Exception)(Function() Filas("master", "SELECT * FROM spt_fallback_dbs"))
        Xunit.Assert.True(Application.OpenForms.OfType(Of RegistroSidope.Form3)().Single().Visible)
    End Sub

    <Xunit.Fact>
    Public Sub EscribeCrFileYAbreLaPantallaDeRespaldo()
        CrearTienda()
        Ejecutar("master", "CREATE TABLE DBBACKUP (ID int IDENTITY(1,1) not NULL,NOM_BACKUP nvarchar(50) NULL,DIR_BACKUP nvarchar(50) NULL,HORA nvarchar(20) NULL,FEC_BACKUP smalldatetime NULL,COD_USU nvarchar(1) NULL)")
        Ejecutar("master", "INSERT INTO DBBACKUP (NOM_BACKUP,DIR_BACKUP) VALUES ('SIDOPE','/respaldos/')")
        Dim Pantalla = Registrar()
        Dim Equipo As String = Environment.MachineName
        ' This machine's name goes into WSID and SERVER, and the password after PWd= is empty.
        Xunit.Assert.Equal({"[ODBC]", "DRIVER=SQL Server", "UID=sa", "PWd=", "Network=TCP", "LANGUAGE=Español", "DATABASE=SIDOPE", "WSID=" & Equipo, "APP=Sistema operativo Microsoft® Windows®", "SERVER=" & Equipo & "\SQLEXPRESS"}, IO.File.ReadAllLines(Dsn))
        Xunit.Assert.False(Pantalla.Visible)
        Dim Respaldo = Application.OpenForms.OfType(Of RegistroSidope.Form3)().Single()
        Xunit.Assert.True(Respaldo.Visible)
        ' Form3 splits SERVER at the backslash into server and instance, and reads the empty
        ' password as written.
        Xunit.Assert.Equal({Equipo, "SQLEXPRESS", "sa", ""}, {Respaldo.NomServer, Respaldo.cInstanciaSQL, Respaldo.cUserConexion, Respaldo.cUserPassword})
        Xunit.Assert.Equal({"SIDOPE", "/respaldos/"}, {Respaldo.cboBaseDatos.Text, Respaldo.txtRutaGuardar.Text})
        Xunit.Assert.Equal("Conexion OK", Mensajes.Last())
    End Sub
End Class
