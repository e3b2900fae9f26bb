' Stand-in for the host's IntraSell_DLL.IntraSellVorgang: a document's logic on one database.
Public Class IntraSellVorgang
    Private connString As String

    Public Sub Init(connString As String)
        Me.connString = connString
    End Sub
End Class
