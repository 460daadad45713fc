' Stand-in for the Scripting runtime's FileSystemObject, which is COM and not on this machine.
' CreateObject("Scripting.FileSystemObject") finds it by its ProgId. It holds only CreateTextFile,
' whose text stream writes the file for real.
<Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True) As TextStream
        If Not Overwrite AndAlso IO.File.Exists(FileName) Then Throw New IO.IOException("File already exists")
        Return New TextStream With {.Escritor = New IO.StreamWriter(FileName, False)}
    End Function
End Class

Public Class TextStream
    Friend Escritor As IO.StreamWriter

    Public Sub WriteLine(ByVal Text As String)
        Escritor.Write(Text & vbCrLf)
    End Sub

    Public Sub Close()
        Escritor.Close()
    End Sub
End Class
