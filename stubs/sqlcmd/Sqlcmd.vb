' Stand-in for SQL Server's sqlcmd, on the ADODB stand-in's instance: -S server (any name reaches the
' instance), -E (Windows security), -d database (master when left out), and -Q "query" or -i file to
' run a script of statements ended by semicolons. An error is printed and ends it with exit code 1.
Module Sqlcmd
    Function Main(ByVal Args As String()) As Integer
        Dim Opciones As New Dictionary(Of String, String) From {{"-S", ""}, {"-d", "master"}}
        For i As Integer = 0 To Args.Length - 2
            If Args(i).StartsWith("-") AndAlso Args(i) <> "-E" Then Opciones(Args(i)) = Args(i + 1)
        Next
        Try
            Dim Conexion As New ADODB.Connection
            Conexion.ConnectionString = "server=" & Opciones("-S") & ";database=" & Opciones("-d")
            Conexion.Open()
            Conexion.Execute(If(Opciones.ContainsKey("-i"), IO.File.ReadAllText(Opciones("-i")), Opciones("-Q")))
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("Msg: " & ex.Message)
            Return 1
        End Try
    End Function
End Module
