' Prints cash receipts by filling an embedded RDLC LocalReport with one transaction's data and
' sending it straight to a printer. PrintKassabelegStandard is the entry point: it stores the bare
' file name in DocumentName and has PrepareKassabelegStandard attach the data sources and
' parameters. It then hands the report to the shared PrintReportDirekt. PrepareKassabelegStandard
' loads the transaction by typ and nummer, reads company details through VarValue_Default, and
' turns QR code image paths into file URIs with ToReportFilename. Failures anywhere in that chain
' are logged and shown in the ErrorHandler window, not rethrown.
Imports System.IO
Imports IntraSell_DLL
Public Class ReportPrinter
    ''' <summary>
    ''' Set by PrintKassabelegStandard to the file name without its directory and passed on as the
    ''' print document name.
    ''' </summary>
    Public Property DocumentName As String

    Sub New()
        ' nix hier
    End Sub
    ''' <summary>
    ''' A fresh LocalReport is built on every call, so data sources from an earlier receipt never
    ''' pile up on the next one.
    ''' </summary>
    Sub PrintKassabelegStandard(typ As String, nummer As Integer, filename As String,
                                QRCodePNGFilename As String,
                         Optional template As String = "Kassabeleg80mm_Standard.rdlc",
                          Optional deviceInfo As String = "<DeviceInfo>" &
                              "<OutputFormat>EMF</OutputFormat>" &
                              "<PageWidth>210mm</PageWidth>" &
                              "<PageHeight>297mm</PageHeight>" &
                              "<MarginTop>0.0cm</MarginTop>" &
                              "<MarginLeft>0.0cm</MarginLeft>" &
                              "<MarginRight>0.0cm</MarginRight>" &
                              "<MarginBottom>0.0cm</MarginBottom>" &
                              "</DeviceInfo>",
                              Optional QRCodePNGFilenameNavigation As String = Nothing,
                              Optional QRCodePNGFilenameFeedback As String = Nothing)
        Try
            WriteLog(String.Format("ReportViewer:PrintKassabelegStandard {0}-{1}, filename {2}, template {3}", typ, nummer, filename, template))
            DocumentName = CleanPath(filename)
            Dim report As New Microsoft.Reporting.WinForms.LocalReport
            PrepareKassabelegStandard(report, typ, nummer, QRCodePNGFilename,
                                      template, QRCodePNGFilenameNavigation, QRCodePNGFilenameFeedback)
            PrintReportDirekt(report, DocumentName)

        Catch ex1 As Exception ' Kein exceptione!
            ' Any failure, including a transaction with no header row, ends here: it is logged and
            ' displayed rather than rethrown.
            WriteLog(ex1)
            ErrorHandler.ShowError(ex1)
            ErrorHandler.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the data sources and parameters for one receipt to a LocalReport that the caller
    ''' creates and prints afterwards.
    ''' </summary>
    Public Sub PrepareKassabelegStandard(localReport As Microsoft.Reporting.WinForms.LocalReport,
                                         typ As String, nummer As Integer, QRCodePNG As String,
                                         Optional template As String = "Kassabeleg80mm_Standard.rdlc",
                                         Optional QRCodePNGFilenameNavigation As String = Nothing,
                                         Optional QRCodePNGFilenameFeedback As String = Nothing)

        WriteLog("PrepareKassabelegStandard Start")
        ' beleg allgemein
        localReport.ReportEmbeddedResource = "IntraSell_Net_Reports." + template
        localReport.EnableExternalImages = True

        ' beleg allgemein
        Dim dsBeleg As New IntraSell_Net_Base.dsKassa.belegDataTable
        Dim Kundenname As String = ""
        Dim ZusatzInfos As String = Nothing  ' Reserve
        ' The "beleg" table gets exactly one row: an empty customer name, the QR code URI (Nothing
        ' if the PNG does not exist) and an unset extra-info field.
        Dim dtrBeleg = dsBeleg.AddbelegRow(Kundenname, ToReportFilename(QRCodePNG), ZusatzInfos)
        Dim rdsBeleg = New Microsoft.Reporting.WinForms.ReportDataSource("beleg", dsBeleg)
        localReport.DataSources.Add(rdsBeleg)

        ' verkaufsvorgäng 
        Dim dsVorgaenge As New IntraSell_Net_Base.dsVorgaenge
        ' Fills the header, article and address tables of dsVorgaenge for this transaction, and
        ' the next data sources expose those tables under the names the template uses.
        IntraSell_Net_Base.ModuleBuchVorgangDaten.LadeVorgangNummer(dsVorgaenge, typ, nummer)
        Dim rdsVorgaenge = New Microsoft.Reporting.WinForms.ReportDataSource("buchVorgang", dsVorgaenge.buchvorgang)
        localReport.DataSources.Add(rdsVorgaenge)

        Dim rdsVorgaengeArtikel = New Microsoft.Reporting.WinForms.ReportDataSource("buchVorgangArtikel", dsVorgaenge._buchvorgang_artikel)
        localReport.DataSources.Add(rdsVorgaengeArtikel)

        ' Kunde 
        Dim rdsKunde = New Microsoft.Reporting.WinForms.ReportDataSource("ofAdressen", dsVorgaenge.ofadressen)
        localReport.DataSources.Add(rdsKunde)

        ' The first header row is the receipt header; if the transaction was not found, Rows(0)
        ' throws and PrintKassabelegStandard's handler takes over.
        Dim btrKopf As IntraSell_Net_Base.dsVorgaenge.buchvorgangRow = dsVorgaenge.buchvorgang.Rows(0)

        ' Zustellzeit, Bestätigungszeit -> falls NULL, dann leer anzeigen!
        Dim Zustellzeit As String = ""
        ' Example: "12:30" becomes "Zustellzeit 12:30", while "n/a" is shown without the prefix.
        If Not btrKopf.IsZustellzeitNull Then
            Zustellzeit = btrKopf.Zustellzeit
            If Zustellzeit <> "n/a" Then Zustellzeit = "Zustellzeit " & Zustellzeit
        End If
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Zustellzeit", Zustellzeit))
        Dim ZustellzeitBestaetig As String = ""
        ' Same pattern without the "n/a" case: "12:45" becomes "Bestätigte Zeit 12:45".
        If Not btrKopf.IsZustellzeitBestaetigtNull Then ZustellzeitBestaetig = "Bestätigte Zeit " & btrKopf.ZustellzeitBestaetigt
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("BestätigteZeit", ZustellzeitBestaetig))

        ' Each company detail is looked up with "-" passed as the default value.
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Firma", VarValue_Default("Firma", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("UID", VarValue_Default("Firma_UID", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Adresse", VarValue_Default("Firma_Adresse", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Ort", VarValue_Default("Firma_Ort", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("PLZ", VarValue_Default("Firma_PLZ", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Oeffnungszeiten", VarValue_Default("Firma_Oeffnungszeiten", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Tel", VarValue_Default("Firma_Tel", "-")))
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Email", VarValue_Default("Firma_Email", "-")))
        Try
            ' A failure setting IBAN is ignored, so a template without that parameter still
            ' prints.
            localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("IBAN", VarValue_Default("Firma_IBAN", "-")))
        Catch
        End Try
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("KasseId", IntraSell_DLL.FunctionsVars.VarValue_Default("KasseId", "Kassa1")))
        ' kassenbon werbenachricht:
        Dim Werbenachricht As String = VarValue_Default("Kassenbon_Werbenachricht", "Vielen Dank für Ihren Einkauf!")
        Try
            ' Wenn Kassenbon-Feedback, dann PNG vorhanden, dann Überschreiben
            If File.Exists(QRCodePNGFilenameFeedback) Then
                Dim MyDomain As String = VarValue_Default("Firma_Domain", "shop.example")
                ' wenn VIP 
                If Not IsNull(btrKopf.System) AndAlso btrKopf.System IsNot Nothing AndAlso btrKopf.System <> "VIP" Then
                    Werbenachricht = "JETZT BEWERTEN und " & vbNewLine & String.Format("6 Eur Gutschein sichern! Gültig NUR bei Bestellung via {0} und Mindestbestellwert 14 Eur!", MyDomain)
                Else
                    Werbenachricht = "JETZT BEWERTEN damit wir besser werden! Danke!"
                End If
            End If
        Catch
        End Try
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("Kassenbon_Werbenachricht", Werbenachricht))
        ' mwst-tabelle herausfinden:
        Dim MWSTTabelle As String = IntraSell_Net_Base.ModuleBuchVorgangDaten.MWSTTabelle(typ, nummer)
        localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("MWST_Tabelle", MWSTTabelle))
        ' QRCODE Navigation
        ' QRCODE Feedback
        Try
            ' Each QR code parameter is set in its own Try, so one failing does not skip the
            ' other; a missing PNG passes Nothing.
            localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("QRCodePNGFilenameNavigation", ToReportFilename(QRCodePNGFilenameNavigation)))
        Catch
        End Try
        Try
            localReport.SetParameters(New Microsoft.Reporting.WinForms.ReportParameter("QRCodePNGFilenameFeedback", ToReportFilename(QRCodePNGFilenameFeedback)))
        Catch
        End Try

        WriteLog("PrepareKassabelegStandard End")
    End Sub
    ''' <summary>
    ''' Keeps only the last path segment, e.g. "C:\out\beleg.pdf" becomes "beleg.pdf".
    ''' </summary>
    Public Function CleanPath(filename As String) As String
        Return Path.GetFileName(filename)
    End Function
    ''' <summary>
    ''' Shared so any prepared LocalReport can be printed without a ReportPrinter instance; it
    ''' copies the arguments onto a ReportViewerPrinting object and calls PrintReport.
    ''' </summary>
    Public Shared Sub PrintReportDirekt(report As Microsoft.Reporting.WinForms.LocalReport,
                                        documentName As String,
                                        Optional printerName As String = Nothing,
                                        Optional reversedWidthAndHeight As Boolean = False)
        WriteLog("PrintReportDirekt")
        Dim pp As New ReportViewerPrinting
        pp.Report = report
        pp.DocumentName = documentName
        pp.PrinterName = printerName
        pp.ReversedWidthAndHeight = reversedWidthAndHeight
        pp.PrintReport()
        WriteLog("PrintReportDirekt End")
    End Sub

    Public Function ToReportFilename(absolutFilename As String) As String
        If Not File.Exists(absolutFilename) Then Return Nothing
        If absolutFilename Is Nothing Then Return Nothing
        Return "file:///" & absolutFilename.Replace("\", "/")
    End Function

End Class
