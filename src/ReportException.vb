''' <summary>
''' Exception that carries only a message, passed unchanged to the base Exception constructor.
''' </summary>
Public Class ReportException
    Inherits Exception

    Public Sub New(msg As String)
        MyBase.New(msg)
    End Sub

End Class
