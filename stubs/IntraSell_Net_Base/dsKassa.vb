' Stand-in for the host's typed DataSet dsKassa, hand-written: the receipt's own data.
Public Class dsKassa
    Inherits DataSet

    Public Class belegDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("beleg")
            Columns.Add("Kundenname")
            Columns.Add("QRCode")
            Columns.Add("ZusatzInfos")
        End Sub

        Public Function AddbelegRow(Kundenname As String, QRCode As String, ZusatzInfos As String) As DataRow
            Return Rows.Add(Kundenname, QRCode, ZusatzInfos)
        End Function
    End Class
End Class
