' Lists the article lines of one booking process, identified by Typ and Nummer, so labels can be
' printed for them and edited barcodes written back to the database. On load it fills the printer
' list, reads the lines into the ArtikelChargen table of DsArtikelBarcodes, and restores the
' printer name and the close-after-print choice from stored variables. Both settings are stored
' again whenever their controls change. Printing builds a label report per article from the
' template named in cbVorlage and either shows it as a preview or sends it to the chosen printer.
' Typ and Nummer must be set before the form loads, because loading reads the data with them and
' the barcode write-back filters on them again.
Imports IntraSell_DLL.ModuleMessages
Imports System.Data.OleDb
Imports IntraSell_DLL.FunctionsVars
Imports MySql.Data.MySqlClient
Imports IntraSell_DLL
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports System.Text.RegularExpressions
Public Class BarcodesDrucken
    Inherits IntraSell_Net_Base.AbstractForm

    Public Property Typ As String
    Public Property Nummer As Integer

    Private Sub Form_Verlassen() Handles MyBase.Verlassen
        Me.Close()
    End Sub

    Private Sub BarcodesDrucken_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LadeDrucker()
            Me.ParentBindingNavigator.Visible = False
            LadeDatenVomVorgang(Typ, Nummer)
            If ExistsVarValue("ETIKETTEN_DRUCKER_NAME") Then
                Me.cbPrinterName.Text = VarValue("ETIKETTEN_DRUCKER_NAME")
            End If
            If ExistsVarValue("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN") Then
                Me.chkSchliessenNachDrucken.Checked = VarValueBool("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN")
            End If
        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
        End Try
    End Sub

    Private Sub LadeDrucker()
        For Each Printer In PrinterSettings.InstalledPrinters
            Me.cbPrinterName.Items.Add(Printer)
        Next
    End Sub
    ''' <summary>
    ''' Appends one row per article line, in va.Id order; rows already in ArtikelChargen are kept,
    ''' so each call adds its lines on top.
    ''' </summary>
    Public Sub LadeDatenVomVorgang(typ As String, nummer As Integer)
        Try
            lblVorgangTypNr.Text = typ & "-" & nummer
            'Laden der Daten mit Command und Parameter
            '***Artikelinformationen abfragen
            Dim sql As String = "SELECT va.ArtNr, a.EAN, va.Stk, va.Bezeichnung as Bezeichnung, ifnull(va.Referenz, a.Barcode) AS Barcode,  va.Nummer, l.Firma as Hersteller 
FROM `buchvorgang-artikel` va  
LEFT OUTER JOIN  grartikel a ON va.ArtNr = a.artnr 
LEFT OUTER JOIN lieferantenadressen l ON a.herstellernr = l.idnr
WHERE va.Typ=@Typ and va.Nummer=@Nummer
ORDER BY va.Id"
            ' The Barcode column takes the line's own Referenz when set and falls back to the
            ' article master barcode. The outer joins keep lines whose article or manufacturer is
            ' missing, leaving EAN, Barcode or Hersteller null.
            Dim cmd As New MySqlCommand(sql)

            'Parameter hinzufügen
            cmd.Parameters.AddWithValue("Typ", typ)
            cmd.Parameters.AddWithValue("Nummer", nummer)

            'Recordset öffnen
            Dim pRS = ModuleCommons.OpenRecordsetInMemory(cmd)

            'Wenn Datensatz vorhanden dann Daten laden
            For Each row As DataRow In pRS.Rows
                Dim newRow As dsArtikelBarcodes.ArtikelChargenRow = DsArtikelBarcodes.ArtikelChargen.NewRow()
                newRow.ArtNr = row("ArtNr")
                If Not (IsDBNull(row("EAN"))) Then
                    newRow.EAN = row("EAN")
                End If
                newRow.Bezeichnung = row("Bezeichnung")
                newRow.Stk = row("Stk")
                If Not (IsDBNull(row("Barcode"))) Then
                    ' Presets the print flag from the barcode length: "1234AB" gives True and "12"
                    ' gives False. A null barcode also gives True and leaves the Barcode field
                    ' unset.
                    newRow.Drucken = CType(row("Barcode"), String).Length > 3
                    newRow.Barcode = row("Barcode")
                Else
                    newRow.Drucken = True
                End If
                If Not (IsDBNull(row("Hersteller"))) Then
                    newRow.Hersteller = row("Hersteller")
                End If
                DsArtikelBarcodes.ArtikelChargen.Rows.Add(newRow)
            Next
        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
        End Try

    End Sub

    Private Sub ButtonDrucken_Click(sender As Object, e As EventArgs) Handles ButtonDrucken.Click
        Try
            Dim rows As DataRowCollection = DsArtikelBarcodes.ArtikelChargen.Rows
            'Jede Zeile durchgehen
            For Each row As dsArtikelBarcodes.ArtikelChargenRow In rows
                Select Case row.Drucken
                    ' Only rows whose Drucken is the text "True" print, with the template of cbVorlage.
                    Case "True"
                        'Bericht aus Vorlage erstellen
                        Dim report As LocalReport = ReportViewer.ShowReportArtikelEtikette(row.ArtNr, Nothing, FunctionsDB.GetConnString(), Me.cbVorlage.Text)
                        ' With preview checked, nothing goes to the printer, yet the colour change
                        ' and close-after-print below still run.
                        If chkVorschau.Checked Then
                            ReportViewer.Show()
                        Else
                            'Report gleich drucken und zwar für das Angegebene Stk
                            ' One print call per piece. Stk 3 gives three labels, and Stk 0 or
                            ' less gives none. The preview is shown once, whatever Stk is.
                            For i As Integer = 1 To row.Stk
                                ReportPrinter.PrintReportDirekt(report, "Etiketten", cbPrinterName.Text, True)
                            Next
                        End If
                End Select
            Next
            ' Turns green even when no row was marked; an exception in any row skips both the
            ' colour and the closing.
            ButtonDrucken.ForeColor = Color.Green
            If chkSchliessenNachDrucken.Checked Then
                Me.Close()
            End If
        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles only the row under the binding source cursor and prints exactly one label, whatever
    ''' its print flag and Stk are.
    ''' </summary>
    Private Sub ButtonDruckenEineZeile_Click(sender As Object, e As EventArgs) Handles ButtonDruckenEineZeile.Click
        Try
            'Aktuell ausgewählte Datenzeile auslesen
            Dim row As dsArtikelBarcodes.ArtikelChargenRow = CType(Me.ArtikelChargenBindingSource.Current, DataRowView).Row
            If Not row Is Nothing Then
                'Bericht aus Vorlage erstellen
                Dim report As LocalReport = ReportViewer.ShowReportArtikelEtikette(row.ArtNr, Nothing, FunctionsDB.GetConnString(), Me.cbVorlage.Text)
                'Wenn Visuelle Vorschau dann den Bericht anzeigen
                If chkVorschau.Checked Then
                    ReportViewer.Show()
                Else
                    ReportPrinter.PrintReportDirekt(report, "Etiketten", cbPrinterName.Text, True)
                End If
            End If
            ButtonDruckenEineZeile.ForeColor = Color.Green
        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each row's Barcode to the article master and, as Referenz, to the matching lines of
    ''' this process. Every row is written, and a null barcode is passed as a database null. Each
    ''' statement runs on its own, so a failure partway leaves earlier rows written and turns the
    ''' button red.
    ''' </summary>
    Private Sub ButtonBarcodesÜbernehmen_Click(sender As Object, e As EventArgs) Handles ButtonBarcodesÜbernehmen.Click
        Try
            Dim rows As DataRowCollection = DsArtikelBarcodes.ArtikelChargen.Rows
            'Jede Zeile durchgehen
            For Each row As dsArtikelBarcodes.ArtikelChargenRow In rows
                'update statement in grArtikel aufbauen 
                Dim sql As String = "update grArtikel set Barcode=@Barcode
                          where ArtNr=@ArtNr"
                Dim cmd As New MySqlCommand(sql)
                cmd.Parameters.AddWithValue("Barcode", row("Barcode"))
                cmd.Parameters.AddWithValue("ArtNr", row.ArtNr)
                ModuleCommons.RunSQL(cmd)
                'update statement in buchVorgang-Artikel aufbauen
                Dim sql2 As String = "update `buchVorgang-Artikel` set Referenz=@Referenz
                          where ArtNr=@ArtNr and Typ=@Typ and Nummer=@Nummer"
                Dim cmd2 As New MySqlCommand(sql2)
                cmd2.Parameters.AddWithValue("Referenz", row("Barcode"))
                cmd2.Parameters.AddWithValue("ArtNr", row.ArtNr)
                ' The process key comes from the form properties, not from the arguments last
                ' passed to LadeDatenVomVorgang.
                cmd2.Parameters.AddWithValue("Typ", Me.Typ)
                cmd2.Parameters.AddWithValue("Nummer", Me.Nummer)
                ModuleCommons.RunSQL(cmd2)
            Next
            ButtonBarcodesÜbernehmen.ForeColor = Color.Green
        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
            ButtonBarcodesÜbernehmen.ForeColor = Color.Red
        End Try

    End Sub

    ''' <summary>
    ''' Stored when the combo box is validated after editing, so the next load of the form
    ''' preselects this printer.
    ''' </summary>
    Private Sub cbPrinterName_Validated(sender As Object, e As EventArgs) Handles cbPrinterName.Validated
        SetVarValue("ETIKETTEN_DRUCKER_NAME", Me.cbPrinterName.Text)
    End Sub

    Private Sub chkVorschau_CheckedChanged(sender As Object, e As EventArgs) Handles chkVorschau.CheckedChanged
    End Sub

    ''' <summary>
    ''' Only cells of the Barcode column are coloured: green when the value fits the batch pattern,
    ''' red otherwise. Empty or null values end up red because Convert.ToString gives an empty
    ''' string. Exceptions are ignored so formatting never interrupts painting the grid.
    ''' </summary>
    Private Sub dgvPositionen_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvPositionen.CellFormatting
        Try
            If e.ColumnIndex = Me.Barcode.Index Then
                If Not IstGueltigeChargennummer(Convert.ToString(e.Value)) Then
                    'Farbe ändern
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = Color.Green
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function IstGueltigeChargennummer(val As String) As Boolean
        ' Requires exactly six characters: four digits, then two non-whitespace characters.
        ' "2024AB" matches, while "202AB" and "2024 A" do not. IgnoreCase changes nothing for \d
        ' and \S.
        Return Regex.Match(val, "^\d\d\d\d\S\S$", RegexOptions.IgnoreCase).Success
    End Function

    Private Sub chkSchliessenNachDrucken_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSchliessenNachDrucken.CheckStateChanged
        ' Stored on every change of the check state and read back in the load handler.
        SetVarValueBool("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN", Me.chkSchliessenNachDrucken.Checked)
    End Sub
End Class
