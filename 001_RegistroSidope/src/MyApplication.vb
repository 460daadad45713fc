Namespace My
    ' RegistroSidope starts as a Visual Basic application whose main form is Form2.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.RegistroSidope.Form2
        End Sub
    End Class
End Namespace
