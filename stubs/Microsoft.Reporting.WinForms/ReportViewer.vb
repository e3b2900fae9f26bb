' Stand-in for the control Microsoft.Reporting.WinForms.ReportViewer: shows the rendered first page.
Imports System.IO

Public Class ReportViewer
    Inherits Control

    Public ReadOnly Property LocalReport As New LocalReport

    Public Sub RefreshReport()
        Dim page As New MemoryStream
        LocalReport.Render("Image", Nothing, Function(name, extension, encoding, mimeType, willSeek) page, Nothing)
        page.Position = 0
        BackgroundImage = Image.FromStream(page)
    End Sub
End Class
