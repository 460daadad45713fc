''' <summary>
''' Windows form that backs up and restores SQL Server databases through sqlcmd and records each
''' backup's folder and time in a DBBACKUP table in master. On load it reads server, instance and
''' login values from CrFile.dsn into shared fields, opens an ADO connection with them and fills the
''' database list and backup folder from DBBACKUP. The backup and restore buttons build their
''' statements from the selected database name, after NombreSQL and TextoSQL escape it, and start
''' sqlcmd against localhost plus the instance read from the file. The DSN must be read before the
''' connection opens.
''' </summary>
Public Class Form1

    'Para conectar a la Base de datos
    Public MiBase As ADODB.Connection
    ''' <summary>
    ''' Shared recordset used by the load and backup handlers; it must be closed before it is opened
    ''' again.
    ''' </summary>
    Public Rs As ADODB.Recordset

    ''' <summary>
    ''' Filled by AbreDSNConexion and read when the connection string and sqlcmd commands are built.
    ''' </summary>
    Public NomServer, cInstanciaSQL As String
    Public cUserConexion, cUserPassword As String

    ''' <summary>
    ''' Reads key=value lines from CrFile.dsn in the startup folder. Each flag keeps only the first
    ''' matching line for its key. WSID, SERVER and UID are matched case-sensitively and PWD in any
    ''' case. If no line matches, a field keeps the leading characters of the last non-empty line
    ''' read.
    ''' </summary>
    Sub AbreDSNConexion()
        Try
            Dim cArchivoDSN As String
            Dim miReader As IO.StreamReader
            Dim iNomServer As Boolean = True
            Dim iInstanciaSQL As Boolean = True
            Dim iUserConexion As Boolean = True
            Dim iUserPassword As Boolean = True
            Dim lSube As Long = 0
            Dim cLinea As String

            cArchivoDSN = Application.StartupPath + "\CrFile.dsn"
            miReader = New IO.StreamReader(cArchivoDSN)
            NomServer = Nothing
            Do While (miReader.Peek <> -1)

                cLinea = miReader.ReadLine
                If String.IsNullOrEmpty(cLinea) Then
                Else
                    If iNomServer Then
                        NomServer = Mid(cLinea, 1, 4)
                        If NomServer = "WSID" Then
                            ' Skips "WSID=", so "WSID=PC01" gives "PC01".
                            NomServer = Mid(cLinea, 6)
                            iNomServer = False
                        End If
                    End If

                    If iInstanciaSQL Then
                        cInstanciaSQL = Mid(cLinea, 1, 6)
                        If cInstanciaSQL = "SERVER" Then
                            ' The appended backslash guarantees a match. "SERVER=HOST\INST" finds
                            ' it at 12, so the instance is "INST". With no backslash, the start
                            ' lands past the end and the result is empty.
                            lSube = InStr(cLinea & "\", "\") + 1
                            cInstanciaSQL = Mid(cLinea, lSube)
                            iInstanciaSQL = False
                        End If
                    End If

                    If iUserConexion Then
                        cUserConexion = Mid(cLinea, 1, 3)
                        If cUserConexion = "UID" Then
                            cUserConexion = Mid(cLinea, 5)
                            iUserConexion = False
                        End If
                    End If

                    If iUserPassword Then
                        cUserPassword = Mid(cLinea, 1, 3)
                        If UCase(cUserPassword) = "PWD" Then
                            cUserPassword = Mid(cLinea, 5)
                            iUserPassword = False
                        End If
                    End If
                End If
            Loop

            miReader.Close()
        Catch ex As Exception
            MsgBox("Se presento un problema al leer el archivo: " & ex.Message, MsgBoxStyle.Critical, "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds each value, in order, to the next ? placeholder as an nvarchar input of size 255.
    ''' </summary>
    Private Function CrearComando(ByVal cSQL As String, ByVal ParamArray aValores() As Object) As ADODB.Command
        Dim oComando As New ADODB.Command
        oComando.ActiveConnection = MiBase
        oComando.CommandText = cSQL
        For Each oValor As Object In aValores
            oComando.Parameters.Append(oComando.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, oValor))
        Next
        Return oComando
    End Function

    ''' <summary>
    ''' Removes double quotes, which would end the quoted sqlcmd -Q argument, and doubles ] for a
    ''' bracketed identifier.
    ''' </summary>
    Private Function NombreSQL(ByVal cNombre As String) As String
        Return Replace(Replace(cNombre, """", ""), "]", "]]")
    End Function

    Private Function TextoSQL(ByVal cTexto As String) As String
        ' Removes double quotes for the command line and doubles single quotes inside the T-SQL
        ' literal, so O'Brien becomes O''Brien.
        Return Replace(Replace(cTexto, """", ""), "'", "''")
    End Function

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Try
            Dim Ruta, Archivo As String
            Ruta = txtRutaGuardar.Text

            ' Builds name-dd-MM-yyyy-H.mm.bak, with no leading zero on the hour. Ruta is
            ' concatenated directly, so it needs a trailing backslash, as the listed folders have.
            Archivo = Ruta & cboBaseDatos.Text & "-" & Today.Date.ToString("dd-MM-yyyy") & "-" & TimeOfDay.ToString("H.mm") & ".bak"

            If Not IO.Directory.Exists(Ruta) Then
                IO.Directory.CreateDirectory(Ruta)
            End If

            If IO.File.Exists(Archivo) Then
                IO.File.Delete(Archivo)
            End If

            ' cmd /k keeps the window open. -E uses Windows authentication against localhost, not
            ' the server read from the DSN. Process.Start does not wait, so the table row below is
            ' written whatever sqlcmd's outcome.
            System.Diagnostics.Process.Start("cmd", "/ksqlcmd -S localhost\" & cInstanciaSQL & " -E" & " -Q " & """" & "BACKUP DATABASE [" & NombreSQL(cboBaseDatos.Text) & "] TO DISK='" & TextoSQL(Archivo) & "'""")

            With Rs
                .Open(CrearComando("SELECT *FROM DBBACKUP where NOM_BACKUP = ?", cboBaseDatos.Text))

                If .EOF Then
                    ' The insert stores the full time string, while the update below stores H.mm.
                    CrearComando("Insert Into DBBACKUP (NOM_BACKUP,DIR_BACKUP,HORA,FEC_BACKUP,COD_USU) VALUES (?,?,?,?,NULL)", cboBaseDatos.Text, Ruta, CStr(TimeOfDay), CStr(Today)).Execute()
                ElseIf Not .EOF Then
                    CrearComando("Update DBBACKUP set DIR_BACKUP = ?, HORA = ?, FEC_BACKUP = ? Where NOM_BACKUP = ?", Ruta, TimeOfDay.ToString("H.mm"), CStr(Today), cboBaseDatos.Text).Execute()
                End If

                .Close()
            End With
        Catch ex As Exception
            ' Closing here lets the next Open on the shared recordset succeed.
            If Rs.State = ADODB.ObjectStateEnum.adStateOpen Then Rs.Close()
            MessageBox.Show(Err.Description)
        End Try
    End Sub

    Private Sub btnRutaRestaurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRutaRestaurar.Click
        OpenFileDialog1.Filter = "SQL Backup Files|*.bak"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtRutaRestaurar.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnRestaurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestaurar.Click
        Try
            Dim Resp As MsgBoxResult
            Resp = MsgBox("Se procede a restaurar la base de datos " & cboBaseDatos.Text & ", archivo a restaurar " & txtRutaRestaurar.Text & ", seguro de ejecutar este proceso?", MsgBoxStyle.Information + MsgBoxStyle.YesNo)

            If Resp = MsgBoxResult.Yes Then
                ' If verification raises, the drop is skipped and control goes to the catch.
                CrearComando("RESTORE VERIFYONLY FROM DISK = ?", txtRutaRestaurar.Text).Execute()
                MiBase.Execute("DROP DATABASE [" & Replace(cboBaseDatos.Text, "]", "]]") & "]")
                System.Diagnostics.Process.Start("cmd", "/kSqlcmd -S localhost\" & cInstanciaSQL & " -E" & " -Q " & """" & "RESTORE DATABASE [" & NombreSQL(cboBaseDatos.Text) & "] FROM DISK = '" & TextoSQL(txtRutaRestaurar.Text) & "'""")
            End If
        Catch ex As Exception

            ' Any failure in the verify or drop steps still launches the same restore through
            ' sqlcmd.
            System.Diagnostics.Process.Start("cmd", "/kSqlcmd -S localhost\" & cInstanciaSQL & " -E" & " -Q " & """" & "RESTORE DATABASE [" & NombreSQL(cboBaseDatos.Text) & "] FROM DISK = '" & TextoSQL(txtRutaRestaurar.Text) & "'""")

        End Try

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must run first because the connection string is built from the fields it fills.
            AbreDSNConexion()

            MiBase = New ADODB.Connection
            Rs = New ADODB.Recordset

            MiBase.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            MiBase.ConnectionString = "driver={SQL Server};server=" + NomServer + "\" + cInstanciaSQL + ";uid=" + cUserConexion + ";pwd=" + cUserPassword + ";database=Master"
            MiBase.CommandTimeout = 200
            MiBase.Open()

            With Rs
                .Open("SELECT *FROM DBBACKUP", MiBase)

                ' Each row adds a name; the texts end up holding the last row's values.
                Do While .EOF = False
                    txtRutaGuardar.Text = .Fields("DIR_BACKUP").Value
                    cboBaseDatos.Items.Add(.Fields("NOM_BACKUP").Value)
                    cboBaseDatos.Text = .Fields("NOM_BACKUP").Value
                    .MoveNext()
                Loop
                .Close()
            End With

            ' These folders are added only when loading reaches this point without error.
            txtRutaGuardar.Items.Add("C:\Backup\")
            txtRutaGuardar.Items.Add("D:\Backup\")
            txtRutaGuardar.Items.Add("E:\Backup\")
            txtRutaGuardar.Items.Add("F:\Backup\")
            txtRutaGuardar.Items.Add("G:\Backup\")
            txtRutaGuardar.Items.Add("H:\Backup\")
            txtRutaGuardar.Items.Add("I:\Backup\")

            MsgBox("Conexion OK")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Try
                ' On any load failure, tries to create DBBACKUP and ignores errors, such as the
                ' table already existing or the connection being closed.
                MiBase.Execute("CREATE TABLE DBBACKUP (ID int IDENTITY(1,1) not NULL,NOM_BACKUP nvarchar(50) NULL,DIR_BACKUP nvarchar(50) NULL,HORA nvarchar(20)  NULL,FEC_BACKUP smalldatetime NULL,COD_USU nvarchar(1) NULL)")
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' End stops the application at once without closing the connection.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

End Class
