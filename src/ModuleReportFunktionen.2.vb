Module ModuleReportFunktionen

    ''' <summary>
    ''' Mitarbeitername aus der Idnr
    ''' </summary>
    ''' <param name="idnr">Idnr des Mitarbeitern</param>
    ''' <returns>Name des Mitarbeitern (Name),  leer, bei Fehler</returns>
    Public Function MitarbeiterName(idnr As Integer) As String
        ' idnr is an Integer, so only digits reach the query, e.g. 42 gives "where idnr=42".
        Dim SQL As String = "select Name from ofMitarbeiter where idnr=" & idnr

        Return IntraSell_DLL.FunctionsVars.FirstRow(SQL)
    End Function
End Module
