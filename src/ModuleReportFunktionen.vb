' Reads the Name column of ofMitarbeiter for an integer idnr through FirstRow; if FirstRow returns
' Nothing, String.Format produces an empty string rather than failing.
Imports IntraSell_DLL.FunctionsDB
Imports IntraSell_DLL.FunctionsVars
Module ModuleReportFunktionen
    '#####################################################################
    Public Function MitarbeiterName(idnr As Integer) As String
        Dim ret As Object
        Dim sql As String
        sql = String.Format("select Name from ofMitarbeiter where idnr={0}", idnr)
        ret = FirstRow(sql) ' es könnte ja mal offline gedruckt werden!
        MitarbeiterName = String.Format("{0}", ret)
    End Function

End Module
