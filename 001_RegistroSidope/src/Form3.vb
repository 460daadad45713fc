' The screen that Form2 opens after the registration: WELVOVIA's backup/restore form, which reads the
' CrFile.dsn that Form2 has just written beside the program.
Public Class Form3
    Inherits WELVOVIA.Form1
End Class
