' GetObject as Form2 calls it. Mono's Visual Basic runtime cannot bind the winmgmts: moniker, as
' there is no COM here, so that moniker gets the WMI stand-in (stubs/WbemScripting); any other goes
' on to Microsoft.VisualBasic's GetObject.
Module Monikers
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WbemScripting.SWbemServices
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module
