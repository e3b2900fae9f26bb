Imports IntraSell_Net_Reports
Imports Microsoft.Reporting.WinForms

''' <summary>
''' xUnit builds a new instance for every test and disposes it afterwards, so Dispose closes the
''' windows each test leaves open before OpenForm looks for them in the next test.
''' </summary>
Public Class ReportPrinterTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
    End Sub

    <Fact>
    Sub PrintKassabelegStandard_PrintsTheReceipt()
        ' Seeds article 9201 and document KB 81 (time 12:00) with one line of 2 pieces of that
        ' article.
        Artikel(9201, "2301AB")
        Vorgang("KB", 81, "12:00")
        Zeile("KB", 81, 9201, 2)
        ' The count is taken before printing, so NewPdfs measures only the files this print adds.
        Dim before = PdfCount()

        ' The QR path names a file the test never creates, yet the receipt is still expected to
        ' print.
        Call New ReportPrinter().PrintKassabelegStandard("KB", 81, "/tmp/out/beleg81.pdf", "/tmp/kein-qr.png")

        ' Exactly one new PDF is required, and a second file appearing during the extra wait would
        ' also fail this.
        Assert.Equal(1, NewPdfs(before, 1))
        Assert.Null(OpenForm(Of ErrorHandler)())
    End Sub

    <Fact>
    Sub PrintKassabelegStandard_ForADocumentThatDoesNotExist_ShowsTheErrorWindow()
        ' Removing any KB 89 header makes sure the document lookup finds no row.
        Query("delete from buchvorgang where Typ=@p0 and Nummer=@p1", "KB", 89)
        Dim before = PdfCount()

        Call New ReportPrinter().PrintKassabelegStandard("KB", 89, "beleg89.pdf", Nothing)

        ' The failure reaches the test as text on the ErrorHandler form's label, not as an
        ' exception.
        Assert.Contains("There is no row at position 0", Find(Of Label)(OpenForm(Of ErrorHandler)(), "lblErrorMessage").Text)
        ' Even with 0 expected, NewPdfs still waits 3 s, so a late PDF would show up here.
        Assert.Equal(0, NewPdfs(before, 0))
    End Sub

    ''' <summary>
    ''' Only prepares the report without printing, so the tests can read the computed parameter
    ''' values directly.
    ''' </summary>
    Private Function Parameters(nummer As Integer, Optional feedbackPng As String = Nothing) As ReportParameterInfoCollection
        Dim report As New LocalReport
        Call New ReportPrinter().PrepareKassabelegStandard(report, "KB", nummer, Nothing, QRCodePNGFilenameFeedback:=feedbackPng)
        Return report.GetParameters()
    End Function

    <Theory>
    <InlineData(Nothing, Nothing, "", "")>
    <InlineData("n/a", "13:00", "n/a", "Bestätigte Zeit 13:00")>
    <InlineData("12:00", Nothing, "Zustellzeit 12:00", "")>
    Sub Zustellzeit_AndBestaetigteZeit(zustellzeit As String, bestaetigt As String, expected As String, expectedBestaetigt As String)
        ' Rows traced: no times give two empty strings, "n/a" passes through without a prefix
        ' while confirmed 13:00 becomes "Bestätigte Zeit 13:00", and 12:00 becomes "Zustellzeit
        ' 12:00".
        Vorgang("KB", 82, zustellzeit, bestaetigt)

        Dim result = Parameters(82)

        Assert.Equal(expected, result("Zustellzeit").Values(0))
        Assert.Equal(expectedBestaetigt, result("BestätigteZeit").Values(0))
    End Sub

    <Theory>
    <InlineData(False, "Shop", Nothing, "Vielen Dank für Ihren Einkauf!")>
    <InlineData(False, "Shop", "Bis bald!", "Bis bald!")>
    <InlineData(True, "VIP", "Bis bald!", "JETZT BEWERTEN damit wir besser werden! Danke!")>
    <InlineData(True, "Shop", "Bis bald!", "Gültig NUR bei Bestellung via laden.example")>
    Sub Werbenachricht(feedback As Boolean, system As String, setting As String, expected As String)
        Vorgang("KB", 83, system:=system)
        ' The domain is set so the Shop case with feedback can expect laden.example in its text.
        Query("replace into vars (Name, Wert) values (@p0, @p1)", "Firma_Domain", "laden.example")
        ' Any old setting is removed first, so the Nothing case sees the built-in default message.
        Query("delete from vars where Name=@p0", "Kassenbon_Werbenachricht")
        If setting IsNot Nothing Then Query("insert into vars (Name, Wert) values (@p0, @p1)", "Kassenbon_Werbenachricht", setting)
        ' GetTempFileName creates an empty file, so the feedback path handed over exists on disk.
        Dim png = IO.Path.GetTempFileName()

        Dim result = Parameters(83, If(feedback, png, Nothing))

        ' Contains rather than Equal lets the parameter carry more text around the expected part.
        Assert.Contains(expected, result("Kassenbon_Werbenachricht").Values(0))
    End Sub
End Class
