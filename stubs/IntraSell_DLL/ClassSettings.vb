' Stand-in for the host's IntraSell_DLL.ClassSettings: the settings of the running program.
Public Class ClassSettings
    ''' <summary>The appSettings value of the running program's config file, Nothing where there is none.</summary>
    Public Function Read(name As String) As String
        Return Configuration.ConfigurationManager.AppSettings(name)
    End Function
End Class
