' Stand-in for Microsoft.Reporting.WinForms.LocalReport: a plain renderer with no RDLC layout engine.
' It reads the template's parameters and page size, and draws each parameter and each data source's
' rows as text on a white page of that size, written as PNG (libgdiplus records no EMF).
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Xml.Linq

Public Delegate Function CreateStreamCallback(name As String, extension As String, encoding As Text.Encoding, mimeType As String, willSeek As Boolean) As Stream

Public Class LocalReport
    Private resourceName As String
    Private resourceAssembly As Assembly
    Private definition As XDocument
    Private ReadOnly values As New Dictionary(Of String, String)

    Public Property EnableExternalImages As Boolean
    Public ReadOnly Property DataSources As New List(Of ReportDataSource)

    ''' <summary>The name of the .rdlc resource in the assembly that sets it.</summary>
    Public Property ReportEmbeddedResource As String
        Get
            Return resourceName
        End Get
        <MethodImpl(MethodImplOptions.NoInlining)>
        Set(value As String)
            resourceName = value
            resourceAssembly = Assembly.GetCallingAssembly()
            definition = Nothing
        End Set
    End Property

    ''' <summary>The template, read once for each ReportEmbeddedResource.</summary>
    Private Function Template() As XDocument
        If definition IsNot Nothing Then Return definition
        Dim stream = resourceAssembly?.GetManifestResourceStream(resourceName)
        If stream Is Nothing Then Throw New InvalidOperationException("The report definition '" & resourceName & "' has not been specified")
        Using stream
            definition = XDocument.Load(stream)
            Return definition
        End Using
    End Function

    Private Function Elements(name As String) As IEnumerable(Of XElement)
        Return Template().Descendants().Where(Function(e) e.Name.LocalName = name)
    End Function

    Public Sub SetParameters(parameter As ReportParameter)
        If Not Elements("ReportParameter").Any(Function(e) e.Attribute("Name").Value = parameter.Name) Then
            Throw New ArgumentException("An attempt was made to set a report parameter '" & parameter.Name & "' that is not defined in this report.")
        End If
        values(parameter.Name) = parameter.Value
    End Sub

    ''' <summary>
    ''' This stub lists only the parameters set so far through SetParameters, each with the value
    ''' given. The real LocalReport lists every parameter the template defines.
    ''' </summary>
    Public Function GetParameters() As ReportParameterInfoCollection
        Return New ReportParameterInfoCollection(values.Select(Function(p) New ReportParameterInfo With {.Name = p.Key, .Values = {p.Value}}).ToList())
    End Function

    ''' <summary>Page size in 1/100 inch from the template, e.g. "57mm" gives 224.</summary>
    Private Function Size(name As String, fallback As Single) As Integer
        Dim text = Elements(name).Select(Function(e) e.Value.Trim()).FirstOrDefault()
        If text Is Nothing Then Return fallback
        Dim units = New Dictionary(Of String, Single) From {{"mm", 25.4}, {"cm", 2.54}, {"in", 1}, {"pt", 72}}
        Return Single.Parse(text.Substring(0, text.Length - 2), Globalization.CultureInfo.InvariantCulture) / units(text.Substring(text.Length - 2)) * 100
    End Function

    ''' <summary>
    ''' This stub ignores format and deviceInfo, calls createStream once and writes a single page
    ''' named page1. The real LocalReport renders in the format asked, honours device info such as
    ''' OutputFormat and page size, and calls createStream once for each page.
    ''' </summary>
    Public Sub Render(format As String, deviceInfo As String, createStream As CreateStreamCallback, ByRef warnings As Warning())
        Dim text As New Text.StringBuilder
        For Each p In values
            text.AppendLine(p.Key & ": " & p.Value)
        Next
        For Each source In DataSources
            For Each row As DataRow In CType(source.Value, DataTable).Rows
                text.AppendLine(source.Name & ": " & String.Join(" | ", row.ItemArray))
            Next
        Next
        Using page As New Bitmap(Size("PageWidth", 850), Size("PageHeight", 1100)), g = Graphics.FromImage(page), font As New Font(FontFamily.GenericSansSerif, 6)
            page.SetResolution(100, 100)
            g.Clear(Color.White)
            g.DrawString(text.ToString(), font, Brushes.Black, New RectangleF(0, 0, page.Width, page.Height))
            page.Save(createStream("page1", "png", Nothing, "image/png", False), Imaging.ImageFormat.Png)
        End Using
        warnings = {}
    End Sub
End Class

Public NotInheritable Class Warning
End Class

Public Class ReportDataSource
    Friend ReadOnly Name As String, Value As Object

    Public Sub New(name As String, value As Object)
        Me.Name = name
        Me.Value = value
    End Sub
End Class

Public Class ReportParameter
    Friend ReadOnly Name As String, Value As String

    Public Sub New(name As String, value As String)
        Me.Name = name
        Me.Value = value
    End Sub
End Class

Public Class ReportParameterInfo
    Public Property Name As String
    Public Property Values As IList(Of String)
End Class

Public Class ReportParameterInfoCollection
    Inherits ObjectModel.ReadOnlyCollection(Of ReportParameterInfo)

    Public Sub New(list As IList(Of ReportParameterInfo))
        MyBase.New(list)
    End Sub

    Default Public Overloads ReadOnly Property Item(name As String) As ReportParameterInfo
        Get
            Return Me.First(Function(p) p.Name = name)
        End Get
    End Property
End Class
