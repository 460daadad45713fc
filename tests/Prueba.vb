' What the tests share: a fresh instance of the SQL Server stand-in for each test, and a person at
' the screen who answers the message boxes and the file dialog that the forms show, keeping the
' messages' texts. Forms are shown on the test's thread; Esperar lets them run meanwhile.
Public MustInherit Class Prueba
    Implements IDisposable

    ''' <summary>
    ''' Text of each message box in the order Reloj_Tick found them; tests count these and match
    ''' them.
    ''' </summary>
    Protected ReadOnly Mensajes As New List(Of String)
    ''' <summary>
    ''' The button every message box is closed with; OK unless a test sets Yes or No before
    ''' clicking.
    ''' </summary>
    Protected Respuesta As DialogResult = DialogResult.OK
    ''' <summary>
    ''' The name typed into the dialog held in Dialogo; Reloj_Tick fills a dialog only once a test
    ''' has set Dialogo.
    ''' </summary>
    Protected Archivo As String
    Protected Dialogo As FileDialog
    ''' <summary>
    ''' A new random folder under temp for each test, so each test starts on an empty instance.
    ''' </summary>
    Protected ReadOnly Datos As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Protected ReadOnly Dsn As String = IO.Path.Combine(Application.StartupPath, "CrFile.dsn")
    ''' <summary>
    ''' Ticks every 50 ms whenever the test thread pumps messages, inside a message box's modal loop
    ''' or in Esperar.
    ''' </summary>
    Private WithEvents Reloj As New Timer With {.Interval = 50, .Enabled = True}

    Protected Sub New()
        Environment.SetEnvironmentVariable("SQLSERVER_DATA", Datos)
        ' Removes any CrFile.dsn left beside the program, so a test finds one only if this test
        ' wrote it.
        IO.File.Delete(Dsn)
    End Sub

    Protected Sub CrearTienda()
        Ejecutar("master", "CREATE DATABASE SIDOPE")
        Ejecutar("SIDOPE", IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "SIDOPE.sql")))
    End Sub

    Private Shared Function Conectar(ByVal Base As String) As ADODB.Connection
        Dim Conexion As New ADODB.Connection With {.ConnectionString = "server=localhost;database=" & Base}
        Conexion.Open()
        Return Conexion
    End Function

    Protected Shared Sub Ejecutar(ByVal Base As String, ByVal Sql As String)
        Conectar(Base).Execute(Sql)
    End Sub

    Protected Shared Function Filas(ByVal Base As String, ByVal Sql As String) As List(Of Dictionary(Of String, ADODB.Field))
        Dim Lista As New List(Of Dictionary(Of String, ADODB.Field))
        Dim Rs As New ADODB.Recordset
        Rs.Open(Sql, Conectar(Base))
        Do While Not Rs.EOF
            ' Fields gives back the current row's dictionary itself, so each list item is one
            ' whole row.
            Lista.Add(Rs.Fields)
            Rs.MoveNext()
        Loop
        Return Lista
    End Function

    Protected Shared Function Esperar(ByVal Condicion As Func(Of Boolean)) As Boolean
        Dim Limite As Date = Now.AddSeconds(30)
        ' Pumps messages between checks so forms and the timer keep running; after 30 seconds it
        ' stops and returns the condition's last value.
        Do Until Condicion() OrElse Now > Limite
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return Condicion()
    End Function

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Reloj.Tick
        For Each Ventana As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' The box is found by the type name and the private msgbox_text field of Mono's
            ' WinForms message box; setting DialogResult closes it with Respuesta.
            If Ventana.Visible AndAlso Ventana.GetType().Name = "MessageBoxForm" Then
                Mensajes.Add(Ventana.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Ventana))
                Ventana.DialogResult = Respuesta
            End If
        Next
        ' The dialog's private name box and button are reached by reflection; the name is typed
        ' and the button pressed only while the box is visible.
        If Dialogo IsNot Nothing AndAlso Parte(Dialogo, "fileNameComboBox").Visible Then
            Parte(Dialogo, "fileNameComboBox").Text = Archivo
            Parte(Dialogo, "openSaveButton").PerformClick()
        End If
    End Sub

    Private Shared Function Parte(ByVal Dialogo As FileDialog, ByVal Nombre As String) As Object
        Return GetType(FileDialog).GetField(Nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialogo)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer stops first, so it cannot answer a box while the forms are being disposed.
        Reloj.Enabled = False
        Reloj.Dispose()
        For Each Ventana As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Ventana.Dispose()
        Next
    End Sub
End Class
