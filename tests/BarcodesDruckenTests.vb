Imports IntraSell_Net_Base
Imports IntraSell_Net_Reports

Public Class BarcodesDruckenTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards. So each test starts
    ''' its own listener, and Dispose closes its windows before stopping the listener.
    ''' </summary>
    Private ReadOnly listener As New IntraSellCommandListener

    Public Sub New()
        listener.Init()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
        listener.Destroy()
    End Sub

    Private Function Command(nummer As Integer) As IntraSellVorgangCommand
        Return New IntraSellVorgangCommand With {.command = IntraSellCommands.DRUCKE_BARCODE, .Typ = "LI", .Nummer = nummer}
    End Function

    ''' <summary>
    ''' Opens the window of document LI-nummer by command, with the printer "PDF" and whatever an
    ''' earlier test stored for "nach Drucken schliessen" unticked.
    ''' </summary>
    Private Function Open(nummer As Integer) As BarcodesDrucken
        ' The command travels through ModuleGlobal's event. It opens a window only while the
        ' listener is initialised, as the Destroy and Init test below shows.
        ModuleGlobal.RaiseCommandRequest(Command(nummer))
        Dim form = OpenForm(Of BarcodesDrucken)()
        Find(Of ComboBox)(form, "cbPrinterName").Text = "PDF"
        Find(Of CheckBox)(form, "chkSchliessenNachDrucken").Checked = False
        Return form
    End Function

    <Fact>
    Sub Command_OpensTheWindowWithTheDocumentsLines()
        Artikel(9101, "2301AB")
        Artikel(9102, Nothing)
        Artikel(9103, "AB1")
        ' 9104 is removed from grartikel, so its line has no article to join. Its expected line
        ' shows empty EAN, Hersteller and Barcode.
        Query("delete from grartikel where ArtNr=@p0", 9104)
        Vorgang("LI", 91)
        Zeile("LI", 91, 9101, 1)
        Zeile("LI", 91, 9102, 2)
        Zeile("LI", 91, 9103, 1)
        Zeile("LI", 91, 9104, 1)

        Dim form = Open(91)
        Assert.Equal("LI-91", Find(Of Label)(form, "lblVorgangTypNr").Text)
        Dim grid = Find(Of DataGridView)(form, "dgvPositionen")
        Dim colours As New List(Of Color)
        ' CellFormatting fires when a cell's formatted value is read. Reading FormattedValue two
        ' lines below forces it, giving one colour per row in row order. Reading Value alone does
        ' not fire it.
        AddHandler grid.CellFormatting, Sub(s, e) If e.ColumnIndex = grid.Columns("Barcode").Index Then colours.Add(e.CellStyle.ForeColor)
        Dim lines = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToList()
        Dim unused = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Barcode").FormattedValue).ToList()

        ' Each line joins ArtNr, EAN, Bezeichnung, Hersteller, Barcode, Stk and Drucken with
        ' spaces, so an empty value leaves a double space. Barcode 2301AB, no barcode and a
        ' missing article are ticked True. AB1 is not ticked.
        Assert.Equal({"9101 9009101 Zeile 9101 Herst 2301AB 1 True", "9102 9009102 Zeile 9102 Herst  2 True", "9103 9009103 Zeile 9103 Herst AB1 1 False", "9104  Zeile 9104   1 True"}, lines)
        ' Row 0 (barcode 2301AB) is expected green and row 2 (AB1) red.
        Assert.Equal(Color.Green, colours(0))
        Assert.Equal(Color.Red, colours(2))
        ' The handler is expected to log the command in Serialize's name=value form joined by ';'.
        Assert.Contains("CommandRequestHandler cmd: Typ=LI;Nummer=91;command=DRUCKE_BARCODE", LogText())
    End Sub

    <Fact>
    Sub OtherCommands_AndCommandsAfterDestroy_OpenNothing_UntilInitAgain()
        Vorgang("LI", 92)
        ' A plain IntraSellCommand names DRUCKE_BARCODE but has no Typ or Nummer. It is expected
        ' to open no window.
        ModuleGlobal.RaiseCommandRequest(New IntraSellCommand With {.command = IntraSellCommands.DRUCKE_BARCODE})
        Assert.Null(OpenForm(Of BarcodesDrucken)())

        listener.Destroy()
        ModuleGlobal.RaiseCommandRequest(Command(92))
        Assert.Null(OpenForm(Of BarcodesDrucken)())

        ' After Destroy the same command is ignored. A second Init on the same instance makes the
        ' listener react again.
        listener.Init()
        ModuleGlobal.RaiseCommandRequest(Command(92))
        Assert.NotNull(OpenForm(Of BarcodesDrucken)())
    End Sub

    <Fact>
    Sub BarcodesDrucken_PrintsStkLabelsOfEachTickedLine()
        Artikel(9111, "2301AB")
        Artikel(9112, "AB1")
        Vorgang("LI", 93)
        Zeile("LI", 93, 9111, 3)
        Zeile("LI", 93, 9112, 2)
        Dim form = Open(93)
        Dim before = PdfCount()

        Find(Of Button)(form, "ButtonDrucken").PerformClick()

        ' 3 is the Stk of 9111's line. 9112's line carries barcode AB1, which is unticked, as
        ' 9103's was above, and adds no label.
        Assert.Equal(3, NewPdfs(before, 3))
        ' Green is expected after a print that succeeded.
        Assert.Equal(Color.Green, Find(Of Button)(form, "ButtonDrucken").ForeColor)
    End Sub

    <Fact>
    Sub BarcodesDrucken_OnAPrinterThatDoesNotExist_PrintsNothingAndLogsTheError()
        Artikel(9111, "2301AB")
        Vorgang("LI", 94)
        Zeile("LI", 94, 9111, 1)
        Dim form = Open(94)
        Find(Of ComboBox)(form, "cbPrinterName").Text = "KeinDrucker"
        Dim button = Find(Of Button)(form, "ButtonDrucken")
        Dim colour = button.ForeColor
        Dim before = PdfCount()

        button.PerformClick()

        ' The failure must stay inside the click: no PDF appears, the colour is unchanged, and the
        ' stack trace from ButtonDrucken_Click reaches the log instead of leaving PerformClick.
        Assert.Equal(0, NewPdfs(before, 0))
        Assert.Equal(colour, button.ForeColor)
        Assert.Contains("at IntraSell_Net_Reports.BarcodesDrucken.ButtonDrucken_Click", LogText())
    End Sub

    <Fact>
    Sub BarcodesDrucken_WithPreviewAndClose_ShowsTheLabelAndClosesTheWindow()
        Artikel(9111, "2301AB")
        Vorgang("LI", 95)
        Zeile("LI", 95, 9111, 2)
        Dim form = Open(95)
        Find(Of CheckBox)(form, "chkVorschau").Checked = True
        Find(Of CheckBox)(form, "chkSchliessenNachDrucken").Checked = True
        Find(Of ComboBox)(form, "cbVorlage").Text = "ArtikelPreis.rdlc"
        Dim before = PdfCount()

        Find(Of Button)(form, "ButtonDrucken").PerformClick()

        ' With preview the label goes to a ReportViewer window instead of the printer, and the
        ' barcode window closes because closing after printing is ticked.
        Assert.True(form.IsDisposed)
        Dim viewer = Find(Of Microsoft.Reporting.WinForms.ReportViewer)(OpenForm(Of ReportViewer)(), "ReportViewer1")
        Assert.NotNull(viewer.BackgroundImage)
        ' The resource name is the chosen template behind the assembly's prefix, as
        ' ShowReportArtikelEtikette builds it.
        Assert.Equal("IntraSell_Net_Reports.ArtikelPreis.rdlc", viewer.LocalReport.ReportEmbeddedResource)
        Assert.Equal(0, NewPdfs(before, 0))
    End Sub

    <Fact>
    Sub EinenBarcodeDrucken_PrintsOneLabelWithEachTemplate()
        Artikel(9111, "2301AB")
        Vorgang("LI", 96)
        Zeile("LI", 96, 9111, 5)
        Dim form = Open(96)
        Dim vorlage = Find(Of ComboBox)(form, "cbVorlage")
        Dim before = PdfCount()

        ' There is one click per entry of cbVorlage, each with that template chosen.
        For Each template In vorlage.Items
            vorlage.Text = template
            Find(Of Button)(form, "ButtonDruckenEineZeile").PerformClick()
        Next

        Assert.Equal(5, NewPdfs(before, 5))
    End Sub

    <Fact>
    Sub BarcodesSpeichern_WritesEachBarcodeToTheArticleAndItsLines()
        Artikel(9121, "0000XX")
        Artikel(9122, Nothing)
        Vorgang("LI", 97)
        Zeile("LI", 97, 9122, 1)
        Zeile("LI", 97, 9121, 1)
        Zeile("LI", 97, 9121, 2)
        Dim form = Open(97)
        Dim grid = Find(Of DataGridView)(form, "dgvPositionen")
        ' Cell 4 is the Barcode column, as in the expected lines above. Rows 1 and 2 are the two
        ' lines of 9121, whose article starts with 0000XX. Row 0 (9122) is left alone.
        grid.Rows(1).Cells(4).Value = "2412CD"
        grid.Rows(2).Cells(4).Value = "2412CD"

        Find(Of Button)(form, "ButtonBarcodesÜbernehmen").PerformClick()

        Assert.Equal("2412CD", Query("select Barcode from grartikel where ArtNr=@p0", 9121).Rows(0)(0))
        ' The untouched 9122 line keeps DBNull in Referenz. Both changed lines are expected to
        ' store the new barcode there.
        Assert.Equal({DBNull.Value, "2412CD", "2412CD"}, Query("select Referenz from `buchvorgang-artikel` where Typ=@p0 and Nummer=@p1 order by Id", "LI", 97).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal(Color.Green, Find(Of Button)(form, "ButtonBarcodesÜbernehmen").ForeColor)
    End Sub

    <Fact>
    Sub PrinterAndCloseAfterPrinting_AreRestoredAtTheNextOpening()
        Vorgang("LI", 98)
        Dim form = Open(98)
        Find(Of ComboBox)(form, "cbPrinterName").Text = "Etikettendrucker"
        ' This raises Validating and Validated on the child controls, as leaving the combo box
        ' would, so the typed printer name counts as entered.
        form.ValidateChildren()
        Dim schliessen = Find(Of CheckBox)(form, "chkSchliessenNachDrucken")
        ' As a click does: Mono raises CheckStateChanged for CheckState alone, not for Checked.
        schliessen.CheckState = If(schliessen.Checked, CheckState.Unchecked, CheckState.Checked)
        ' The box is flipped from whatever was stored, so the reopened window can only match if
        ' the new state was saved.
        Dim expected = schliessen.Checked
        ' ButtonSchliessen raises Verlassen in AbstractForm. The test expects that to store the
        ' settings and dispose the window.
        Find(Of Button)(form, "ButtonSchliessen").PerformClick()
        Assert.True(form.IsDisposed)

        ModuleGlobal.RaiseCommandRequest(Command(98))
        form = OpenForm(Of BarcodesDrucken)()

        ' A new command opens a fresh window, which must show the printer and checkbox state saved
        ' at closing.
        Assert.Equal("Etikettendrucker", Find(Of ComboBox)(form, "cbPrinterName").Text)
        Assert.Equal(expected, Find(Of CheckBox)(form, "chkSchliessenNachDrucken").Checked)
    End Sub
End Class
