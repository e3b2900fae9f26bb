' Loads the article lines of one transaction, picked by Typ and Nummer, into the ArtikelChargen
' table behind the grid, and prints barcode labels for them. On load it fills the printer list,
' reads the lines and restores the saved printer and close-after-print choices. Changes to those
' two controls are stored again as variables. Printing builds one article label report per row
' through ReportViewer and either previews it or sends copies straight to the chosen printer. A
' further button writes each row's barcode back to the article master table.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports IntraSell_DLL

Public Class BarcodesDrucken
    ' Drucken der Etiketten aus den Positionen
    Public Property Typ As String
    Public Property Nummer As String


    Private Sub Form_Verlassen() Handles Me.Verlassen
        Me.Close()
    End Sub
    Private Sub BarcodesDrucken_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The printer list is filled before the saved printer name is put into the combo box
            ' text.
            LadeDrucker()
            Me.ParentBindingNavigator.Visible = False
            LadeDatenVomVorgang(Typ, Nummer)
            If ExistsVarValue("ETIKETTEN_DRUCKER_NAME") Then
                Me.cbPrinterName.Text = VarValue("ETIKETTEN_DRUCKER_NAME")
            End If
            If ExistsVarValue("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN") Then
                Me.chkSchliessenNachDrucken.Checked = VarValue("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN")
            End If


        Catch ex As Exception
            HandleAppError(ex, Nothing, False)
        End Try
    End Sub

    Private Sub LadeDrucker()
        '-----------------------------------------------------------------
        For Each name As String In PrinterSettings.InstalledPrinters
            Me.cbPrinterName.Items.Add(name)
        Next
        '-----------------------------------------------------------------
    End Sub


    Public Sub LadeDatenVomVorgang(typ As String, nummer As Integer)
        Try
            ' The barcode is the line's Referenz when present, otherwise the article's own
            ' Barcode. The left joins keep lines whose article or maker is missing, with those
            ' columns null. Rows come back in line Id order.
            Dim sql = "SELECT va.ArtNr, a.EAN, va.Stk, va.Bezeichnung as Bezeichnung, ifnull(va.Referenz, a.Barcode) AS Barcode, " &
                      " va.Nummer, l.Firma as Hersteller " & vbCrLf &
                      "FROM `buchvorgang-artikel` va  " & vbCrLf &
                      "LEFT OUTER JOIN  grartikel a ON va.ArtNr = a.artnr " & vbCrLf &
                      "LEFT OUTER JOIN lieferantenadressen l ON a.herstellernr = l.idnr" & vbCrLf &
                      "WHERE va.Typ=@Typ and va.Nummer=@Nummer" & vbCrLf &
                      "ORDER BY va.Id"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sql)
            cmd.Parameters.AddWithValue("Typ", typ)
            cmd.Parameters.AddWithValue("Nummer", nummer)
            Dim datTable As DataTable = OpenRecordsetInMemory(cmd)

            For Each xrow In datTable.Rows
                Dim row As dsArtikelBarcodes.ArtikelChargenRow = DsArtikelBarcodes.ArtikelChargen.NewRow()
                row.ArtNr = xrow("ArtNr")
                If Not IsDBNull(xrow("EAN")) Then
                    row.EAN = xrow("EAN")
                End If
                row.Bezeichnung = xrow("Bezeichnung")
                row.Stk = xrow("Stk")
                ' A row is preselected for printing when it has no barcode at all, or when its
                ' barcode is longer than three characters: "AB12" gives True, "X1" gives False.
                If Not IsDBNull(xrow("Barcode")) Then
                    row.Drucken = (xrow("Barcode").ToString.Length > 3)
                    row.Barcode = xrow("Barcode")
                Else
                    row.Drucken = True
                End If
                If Not IsDBNull(xrow("Hersteller")) Then
                    row.Hersteller = xrow("Hersteller")
                End If

                DsArtikelBarcodes.ArtikelChargen.Rows.Add(row)
            Next

        Catch ex As Exception
            ModuleMessages.HandleAppError(ex, Nothing, False)
        End Try
    End Sub


    Private Sub ButtonDrucken_Click(sender As Object, e As EventArgs) Handles ButtonDrucken.Click
        Try
            ' Only rows whose Drucken flag is set are handled, in table order.
            Dim Rows As DataRowCollection = DsArtikelBarcodes.ArtikelChargen.Rows
            For Each row As dsArtikelBarcodes.ArtikelChargenRow In Rows
                Select Case row.Drucken
                    Case "True"
                        Dim locReport = ReportViewer.ShowReportArtikelEtikette(row.ArtNr, Nothing, FunctionsDB.GetConnString, Me.cbVorlage.Text)
                        If Me.chkVorschau.Checked Then
                            ReportViewer.Show()
                        Else
                            ' Stk copies are sent one by one, so Stk 3 prints the report three
                            ' times and Stk 0 prints nothing. In preview mode the quantity is
                            ' ignored and the viewer is shown for each row instead.
                            For i = 1 To CInt(row.Stk)
                                ReportViewer.PrintReportDirekt(locReport, "Etiketten", Me.cbPrinterName.Text, True)
                            Next
                        End If
                End Select
            Next
            ' Green marks a pass that finished without an exception. The form closes afterwards
            ' only when the close-after-print box is ticked.
            ButtonDrucken.ForeColor = Color.Green
            If chkSchliessenNachDrucken.Checked Then Me.Close()
        Catch ex As Exception
            ModuleMessages.HandleAppError(ex, Nothing, False)
        End Try
    End Sub


    Private Sub ButtonDruckenEineZeile_Click(sender As Object, e As EventArgs) Handles ButtonDruckenEineZeile.Click
        Try
            ' Takes the row at the grid's current position and prints exactly one label, whatever
            ' its Stk.
            Dim row As dsArtikelBarcodes.ArtikelChargenRow = Me.ArtikelChargenBindingSource.Current.row
            If row IsNot Nothing Then
                Dim locReport = ReportViewer.ShowReportArtikelEtikette(row.ArtNr, Nothing, FunctionsDB.GetConnString, Me.cbVorlage.Text)
                If Me.chkVorschau.Checked Then
                    ReportViewer.Show()
                Else
                    ReportViewer.PrintReportDirekt(locReport, "Etiketten", Me.cbPrinterName.Text, True)
                End If
            End If
            ButtonDruckenEineZeile.ForeColor = Color.Green
        Catch ex As Exception
            ModuleMessages.HandleAppError(ex, Nothing, False)
        End Try
    End Sub

    Private Sub ButtonBarcodesÜbernehmen_Click(sender As Object, e As EventArgs) Handles ButtonBarcodesÜbernehmen.Click
        Try
            ' Every row is written, not only those marked for printing, each with its own
            ' statement. If one fails, the loop stops there and the button turns red, after the
            ' statements for earlier rows have already been run.
            Dim Rows As DataRowCollection = DsArtikelBarcodes.ArtikelChargen.Rows
            For Each row As dsArtikelBarcodes.ArtikelChargenRow In Rows

                '---------------------------------------------------------------------
                'Standard: Tabellen-Update fuer "grArtikel"
                '  via PimaryKey (wenn gefunden)
                '---------------------------------------------------------------------
                Dim sql As String = "update grArtikel set Barcode=@Barocde
                          where ArtNr=@ArtNr"
                Dim cmd1 As New MySql.Data.MySqlClient.MySqlCommand(sql)
                ' The parameter name matches the @Barocde placeholder in the SQL text, so both
                ' must change together.
                cmd1.Parameters.AddWithValue("Barocde", row("Barcode"))
                cmd1.Parameters.AddWithValue("ArtNr", row.ArtNr)

                '-----------------------------------------------------------------
                'Standard: uebertragen in die Datenbank
                RunSQL(cmd1)
                '-----------------------------------------------------------------
            Next

            ButtonBarcodesÜbernehmen.ForeColor = Color.Green
        Catch ex As Exception
            ModuleMessages.HandleAppError(ex, Nothing, False)
            ButtonBarcodesÜbernehmen.ForeColor = Color.Red
        End Try
    End Sub


    ''' <summary>
    ''' Saving on Validated stores the name when focus leaves the box, and the Load handler reads it
    ''' back the next time the form opens.
    ''' </summary>
    Private Sub cbPrinterName_Validated(sender As Object, e As EventArgs) Handles cbPrinterName.Validated
        FunctionsVars.SetVarValue("ETIKETTEN_DRUCKER_NAME", Me.cbPrinterName.Text)
    End Sub

    Private Sub chkVorschau_CheckedChanged(sender As Object, e As EventArgs) Handles chkVorschau.CheckedChanged

    End Sub

    ''' <summary>
    ''' Colours only the Barcode column: green when the value has the form checked by
    ''' IstGueltigeChargennummer, red otherwise. This test differs from the length rule that presets
    ''' Drucken. Errors are swallowed so that formatting cannot interrupt grid painting.
    ''' </summary>
    Private Sub dgvPositionen_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvPositionen.CellFormatting
        Try
            If e.ColumnIndex = Me.Barcode.Index Then
                Dim val = e.Value
                If Not IstGueltigeChargennummer(val) Then
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = Color.Green
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The whole string must be four digits followed by exactly two non-whitespace characters:
    ''' "2023AB" passes, while "2023 A" and "2023ABC" fail. A null value converts to an empty string
    ''' and fails.
    ''' </summary>
    Private Function IstGueltigeChargennummer(val As Object) As Boolean
        Dim pattern = "^\d\d\d\d\S\S$"
        Dim res As Match = Regex.Match(Convert.ToString(val), pattern, RegexOptions.IgnoreCase)
        Return res.Success
    End Function


    Private Sub chkSchliessenNachDrucken_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSchliessenNachDrucken.CheckStateChanged
        ' Stored on every state change, so the next Load restores the box.
        FunctionsVars.SetVarValue("ETIKETTEN_FROM_SCHLIESSEN_NACH_DRUCKEN", Me.chkSchliessenNachDrucken.Checked)

    End Sub
End Class
