' Stand-in for ADODB (ActiveX Data Objects) and the SQL Server instance behind it, for this machine,
' which has neither COM nor SQL Server. It holds only the members that the forms and sqlcmd call.
' The instance is one folder (the SQLSERVER_DATA environment variable, by default ~/.sqlserver-data)
' in which each database is one SQLite file, named by the database in lower case, reached through
' Mono.Data.Sqlite. Any server and instance name reaches this instance; the login is not checked.
' The T-SQL that SQLite lacks is done here: INT IDENTITY(1,1) NOT NULL columns, and CREATE, DROP,
' BACKUP ... TO DISK and RESTORE ... FROM DISK of a whole database, and RESTORE VERIFYONLY, which
' checks, as RESTORE does first, that the backup file is there and is a database.

Public Enum CursorTypeEnum
    adOpenUnspecified = -1
End Enum

Public Enum LockTypeEnum
    adLockUnspecified = -1
End Enum

Public Enum CursorLocationEnum
    adUseClient = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum DataTypeEnum
    adVarWChar = 202
End Enum

Public Enum ParameterDirectionEnum
    adParamInput = 1
End Enum

Public Class Connection
    Public ConnectionString As String
    Public CursorLocation As CursorLocationEnum
    Public CommandTimeout As Integer = 30
    Public ConnectionTimeout As Integer = 15
    Private Sqlite As SqliteConnection

    Private Shared Function Archivo(ByVal Base As String) As String
        Dim Carpeta As String = Environment.GetEnvironmentVariable("SQLSERVER_DATA")
        If String.IsNullOrEmpty(Carpeta) Then Carpeta = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".sqlserver-data")
        IO.Directory.CreateDirectory(Carpeta)
        Return IO.Path.Combine(Carpeta, Base.ToLowerInvariant() & ".db")
    End Function

    Public Sub Open()
        Dim Valores As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each Par As String In ConnectionString.Split(";"c)
            If Par.Contains("=") Then Valores(Par.Substring(0, Par.IndexOf("=")).Trim()) = Par.Substring(Par.IndexOf("=") + 1).Trim()
        Next
        Dim Servidor As String = If(Valores.ContainsKey("server"), Valores("server"), If(Valores.ContainsKey("data source"), Valores("data source"), ""))
        Dim Base As String = If(Valores.ContainsKey("database"), Valores("database"), If(Valores.ContainsKey("initial catalog"), Valores("initial catalog"), "master"))
        ' Only a server name before any backslash is needed, and the user and password are never
        ' checked, unlike SQL Server, which refuses a login it cannot verify.
        If Servidor.Split("\"c)(0) = "" Then Throw New InvalidOperationException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.")
        Dim Ruta As String = Archivo(Base)
        If Not IO.File.Exists(Ruta) AndAlso String.Compare(Base, "master", True) <> 0 Then
            Throw New InvalidOperationException("Cannot open database """ & Base & """ requested by the login. The login failed.")
        End If
        Sqlite = New SqliteConnection("Data Source=" & Ruta)
        Sqlite.Open()
    End Sub

    ''' <summary>
    ''' Returns nothing, unlike ADO's Connection.Execute, which gives back a Recordset.
    ''' </summary>
    Public Sub Execute(ByVal CommandText As String)
        Ejecutar(CommandText, New Object() {})
    End Sub

    Friend Function Comando(ByVal CommandText As String, ByVal Valores As IEnumerable(Of Object)) As SqliteCommand
        If Sqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        ' The identity column becomes SQLite's rowid and so the table's primary key, which
        ' IDENTITY alone does not make it in SQL Server.
        Dim Sql As String = Regex.Replace(CommandText, "\bINT\s+IDENTITY\s*\(\s*1\s*,\s*1\s*\)\s*NOT\s+NULL", "INTEGER PRIMARY KEY", RegexOptions.IgnoreCase)
        Dim Resultado As New SqliteCommand(Sql, Sqlite)
        Resultado.CommandTimeout = CommandTimeout
        For Each Valor As Object In Valores
            Resultado.Parameters.Add(New SqliteParameter With {.Value = Valor})
        Next
        Return Resultado
    End Function

    Friend Sub Ejecutar(ByVal CommandText As String, ByVal Valores As IEnumerable(Of Object))
        Dim Orden As Match = Regex.Match(CommandText, "^\s*(CREATE|DROP|BACKUP|RESTORE)\s+(?:DATABASE\s+(?:\[((?:[^\]]|\]\])+)\]|(\w+))|(VERIFYONLY))(?:\s+(?:TO|FROM)\s+DISK\s*=\s*(?:'((?:[^']|'')*)'|(\?)))?\s*;?\s*$", RegexOptions.IgnoreCase)
        If Not Orden.Success Then
            Using Sentencia As SqliteCommand = Comando(CommandText, Valores)
                Sentencia.ExecuteNonQuery()
            End Using
            Return
        End If
        Dim Base As String = Orden.Groups(2).Value.Replace("]]", "]") & Orden.Groups(3).Value
        Dim Disco As String = If(Orden.Groups(6).Success, Valores.First(), Orden.Groups(5).Value.Replace("''", "'"))
        Dim Ruta As String = Archivo(Base)
        Dim Existe As Boolean = IO.File.Exists(Ruta)
        Select Case Orden.Groups(1).Value.ToUpperInvariant()
            Case "CREATE"
                If Existe Then Throw New InvalidOperationException("Database '" & Base & "' already exists. Choose a different database name.")
                IO.File.WriteAllBytes(Ruta, New Byte() {})
            Case "DROP"
                If Not Existe Then Throw New InvalidOperationException("Cannot drop the database '" & Base & "', because it does not exist or you do not have permission.")
                IO.File.Delete(Ruta)
            Case "BACKUP"
                If Not Existe Then Throw New InvalidOperationException("Database '" & Base & "' does not exist. Make sure that the name is entered correctly. BACKUP DATABASE is terminating abnormally.")
                ' The backup is a plain copy of the SQLite file, not a file in SQL Server's backup
                ' format.
                IO.File.Copy(Ruta, Disco, True)
            Case "RESTORE"
                If Not IO.File.Exists(Disco) Then Throw New InvalidOperationException("Cannot open backup device '" & Disco & "'. Operating system error 2(The system cannot find the file specified.)")
                Using Respaldo As New SqliteConnection("Data Source=" & Disco & ";Read Only=True")
                    Respaldo.Open()
                    Call New SqliteCommand("SELECT COUNT(*) FROM sqlite_master", Respaldo).ExecuteScalar()
                End Using
                If Not Orden.Groups(4).Success Then IO.File.Copy(Disco, Ruta, True)
        End Select
    End Sub
End Class

Public Class Field
    Public Value As Object
End Class

Public Class Recordset
    Private Filas As List(Of Dictionary(Of String, Field))
    Private Posicion As Integer

    Public Sub Open(ByVal Source As Object, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
        If Filas IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim Orden As Command = TryCast(Source, Command)
        If Orden Is Nothing Then Orden = New Command With {.ActiveConnection = ActiveConnection, .CommandText = Source}
        Dim Leidas As New List(Of Dictionary(Of String, Field))
        Using Sentencia As SqliteCommand = Orden.ActiveConnection.Comando(Orden.CommandText, Orden.Parameters.Select(Function(p) p.Value))
            Using Lector As SqliteDataReader = Sentencia.ExecuteReader()
                While Lector.Read()
                    Dim Fila As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To Lector.FieldCount - 1
                        Fila(Lector.GetName(i)) = New Field With {.Value = Lector.GetValue(i)}
                    Next
                    Leidas.Add(Fila)
                End While
            End Using
        End Using
        Filas = Leidas
        Posicion = 0
    End Sub

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(Filas Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Posicion >= Filas.Count
        End Get
    End Property

    Public ReadOnly Property Fields As Dictionary(Of String, Field)
        Get
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Filas(Posicion)
        End Get
    End Property

    Public Sub MoveNext()
        Posicion += 1
    End Sub

    Public Sub Close()
        Filas = Nothing
    End Sub
End Class

Public Class Parameter
    Public Value As Object
End Class

Public Class Parameters
    Inherits List(Of Parameter)

    Public Sub Append(ByVal Item As Parameter)
        Add(Item)
    End Sub
End Class

Public Class Command
    Public ActiveConnection As Connection
    Public CommandText As String
    Public ReadOnly Parameters As New Parameters

    ''' <summary>
    ''' Only Value is kept; the name, type, direction and size that ADO uses are ignored, so
    ''' parameters bind by position alone.
    ''' </summary>
    Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
        Return New Parameter With {.Value = Value}
    End Function

    Public Sub Execute()
        ActiveConnection.Ejecutar(CommandText, Parameters.Select(Function(p) p.Value))
    End Sub
End Class
