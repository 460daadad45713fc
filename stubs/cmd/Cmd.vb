' Stand-in for Windows' cmd: runs the command line after /k or /c and ends with its exit code (the
' window that /k keeps open on Windows is not kept). As on Windows, the program is found on PATH
' whatever the case of its name. Mono has already split the command line into Args.
Module Cmd
    Function Main(ByVal Args As String()) As Integer
        Dim Linea As New List(Of String)(Args)
        Linea(0) = Linea(0).Substring(2)
        If Linea(0) = "" Then Linea.RemoveAt(0)
        Dim Programa As String = Linea(0)
        For Each Carpeta As String In Environment.GetEnvironmentVariable("PATH").Split(IO.Path.PathSeparator)
            If IO.Directory.Exists(Carpeta) Then
                For Each Archivo As String In IO.Directory.GetFiles(Carpeta)
                    If String.Compare(IO.Path.GetFileName(Archivo), Linea(0), True) = 0 Then Programa = Archivo
                Next
            End If
        Next
        ' Each argument goes back in double quotes, as Mono splits a command line like a POSIX shell.
        Dim Argumentos As String = String.Join(" ", Linea.Skip(1).Select(Function(a) """" & a.Replace("\", "\\").Replace("""", "\""") & """"))
        Dim Proceso As Process = Process.Start(New ProcessStartInfo(Programa, Argumentos) With {.UseShellExecute = False})
        Proceso.WaitForExit()
        Return Proceso.ExitCode
    End Function
End Module
