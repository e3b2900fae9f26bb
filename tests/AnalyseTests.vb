Imports IntraSell_Net_Reports

Public Class AnalyseTests
    ''' <summary>
    ''' Shows a node as ArtNr, Gewichtung and its Rechnungen in brackets, e.g. "9366 2 [1,2]".
    ''' </summary>
    Private Function Text(t As Analyse.Tuppel) As String
        Return String.Format("{0} {1} [{2}]", t.ArtNr, t.Gewichtung, String.Join(",", CType(t.Rechnungen, List(Of Integer))))
    End Function

    <Fact>
    Sub AnalyseProduktfolgen_BuildsTheGraphOfFollowingArticles()
        Query("delete from `buchvorgang-artikel` where Typ=@p0", "AR")
        For Each line In {"A 1", "B 1", "C 1", "B 2", "C 2", "D 3"}
            ' line(2) is the invoice digit, and ArtNr is 9300 plus the letter's code. So A, B, C,
            ' D become 9365 to 9368, spread over invoices 1 (A B C), 2 (B C) and 3 (D).
            Query("insert into `buchvorgang-artikel` (Typ, Nummer, ArtNr) values (@p0, @p1, @p2)", "AR", line(2), 9300 + AscW(line(0)))
        Next
        Dim analyse As New Analyse

        analyse.AnalyseProduktfolgen()

        Dim start = analyse.StartTuppel
        Assert.Equal("9365 0 [1]", Text(start))
        ' B is in invoices 1 and 2, hence weight 2 with [1,2]. D, alone in invoice 3, is expected
        ' directly under the start with weight 1.
        Assert.Equal({"9366 2 [1,2]", "9368 1 [3]"}, CType(start.Folgt, List(Of Analyse.Tuppel)).Select(AddressOf Text))
        Dim b As Analyse.Tuppel = start.Folgt(0)
        Assert.Equal({"9367 2 [1,2]"}, CType(b.Folgt, List(Of Analyse.Tuppel)).Select(AddressOf Text))
        Assert.Empty(b.Folgt(0).Folgt)
        Assert.Empty(start.Folgt(1).Folgt)
    End Sub
End Class
