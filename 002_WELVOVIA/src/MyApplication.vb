Namespace My
    ' WELVOVIA starts on its own as a Visual Basic application whose main form is Form1.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WELVOVIA.Form1
        End Sub
    End Class
End Namespace
