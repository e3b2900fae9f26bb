Imports MySql.Data.MySqlClient
Imports Microsoft.Reporting.WinForms
Public Class ReportViewer

    ''' <summary>
    ''' Loads the article (with its maker's Firma) as data set "Artikel" into the template, shows it
    ''' in the viewer and hands back its LocalReport for printing. A Barcode given replaces the
    ''' article's own on the label; Nothing keeps grArtikel.Barcode.
    ''' </summary>
    Public Function ShowReportArtikelEtikette(ArtNr As String, Barcode As String, connString As String, template As String) As LocalReport
        Dim cmd As New MySqlCommand("select a.ArtNr, a.Bezeichnung, a.EAN, a.Barcode, a.Preis, l.Firma
from grArtikel a left outer join lieferantenadressen l on a.herstellernr = l.idnr
where a.ArtNr=@ArtNr", New MySqlConnection(connString))
        cmd.Parameters.AddWithValue("ArtNr", ArtNr)
        Dim artikel As DataTable = IntraSell_DLL.ModuleCommons.OpenRecordsetInMemory(cmd)
        If Barcode IsNot Nothing Then artikel.Rows(0)("Barcode") = Barcode

        Dim report As LocalReport = Me.ReportViewer1.LocalReport
        report.ReportEmbeddedResource = "IntraSell_Net_Reports." & template
        report.DataSources.Clear()
        report.DataSources.Add(New ReportDataSource("Artikel", artikel))
        Me.ReportViewer1.RefreshReport()
        Return report
    End Function
End Class
