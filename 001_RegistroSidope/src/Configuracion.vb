' The connection settings that Form2 reads, from the program's settings file (App.config).
Module Configuracion
    Public Server As String = Configuration.ConfigurationManager.AppSettings("Server")
    Public Instance As String = Configuration.ConfigurationManager.AppSettings("Instance")
    Public User As String = Configuration.ConfigurationManager.AppSettings("User")
    Public Password As String = Configuration.ConfigurationManager.AppSettings("Password")
    Public Database As String = Configuration.ConfigurationManager.AppSettings("Database")
End Module
