Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Reporting.WinForms
''' <summary>
''' Prints a LocalReport without preview: renders it to page images, then prints one image a page
''' under DocumentName on PrinterName (the default printer where it is empty), in landscape where
''' ReversedWidthAndHeight.
''' </summary>
Public Class ReportViewerPrinting
    Public Property Report As LocalReport
    Public Property DocumentName As String
    Public Property PrinterName As String
    Public Property ReversedWidthAndHeight As Boolean

    Private ReadOnly pages As New List(Of Stream)
    Private pageIndex As Integer

    Public Sub PrintReport()
        Dim warnings As Warning() = Nothing
        ' Without page size in the device info, the template's own page size applies.
        Report.Render("Image", "<DeviceInfo><OutputFormat>EMF</OutputFormat></DeviceInfo>", AddressOf CreateStream, warnings)
        Using doc As New PrintDocument
            doc.DocumentName = DocumentName
            If Not String.IsNullOrEmpty(PrinterName) Then doc.PrinterSettings.PrinterName = PrinterName
            doc.DefaultPageSettings.Landscape = ReversedWidthAndHeight
            AddHandler doc.PrintPage, AddressOf PrintPage
            doc.Print()
        End Using
    End Sub

    Private Function CreateStream(name As String, extension As String, encoding As Text.Encoding, mimeType As String, willSeek As Boolean) As Stream
        Dim page As New MemoryStream
        pages.Add(page)
        Return page
    End Function

    Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
        pages(pageIndex).Position = 0
        Using page = Image.FromStream(pages(pageIndex))
            e.Graphics.DrawImage(page, e.PageBounds.Location)
        End Using
        pageIndex += 1
        e.HasMorePages = pageIndex < pages.Count
    End Sub
End Class
