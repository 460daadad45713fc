' The connection settings that Form2 reads, and the passwords of the users it seeds, from the
' program's settings file (App.config).
Module Configuracion
    Public Server As String = Configuration.ConfigurationManager.AppSettings("Server")
    Public Instance As String = Configuration.ConfigurationManager.AppSettings("Instance")
    Public User As String = Configuration.ConfigurationManager.AppSettings("User")
    Public Password As String = Configuration.ConfigurationManager.AppSettings("Password")
    Public Database As String = Configuration.ConfigurationManager.AppSettings("Database")
    Public ClaveSidope As String = Configuration.ConfigurationManager.AppSettings("ClaveSidope")
    Public ClaveDemo As String = Configuration.ConfigurationManager.AppSettings("ClaveDemo")
End Module
