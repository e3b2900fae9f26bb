' Stand-in for the host's IntraSell_DLL.FunctionsDB: where the database is.
Public Module FunctionsDB
    Public Function GetConnString() As String
        Return New ClassSettings().Read("intrasell_daten_2_ConnectionString")
    End Function
End Module
