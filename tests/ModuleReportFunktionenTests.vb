''' <summary>
''' Checks that MitarbeiterName returns the stored name for an existing staff id, and an empty
''' string for an id whose row was just deleted.
''' </summary>
Public Class ModuleReportFunktionenTests
    <Fact>
    Sub MitarbeiterName_GivesTheNameOrEmpty()
        Query("replace into ofmitarbeiter (idnr, Name) values (@p0, @p1)", 4711, "Maria Huber")
        Query("delete from ofmitarbeiter where idnr=@p0", 4712)

        Assert.Equal("Maria Huber", IntraSell_Net_Reports.MitarbeiterName(4711))
        Assert.Equal("", IntraSell_Net_Reports.MitarbeiterName(4712))
    End Sub
End Class
