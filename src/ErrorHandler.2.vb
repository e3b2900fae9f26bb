''' <summary>
''' Shows an exception's message and stack trace, separated by a space, in the lblErrorMessage
''' label.
''' </summary>
Public Class ErrorHandler
    Sub ShowError(errorMessage As Exception)
        Try
            ' Any failure while setting the label text is caught and ignored, so the caller never
            ' sees it.
            lblErrorMessage.Text = errorMessage.Message & " " & errorMessage.StackTrace
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ErrorHandler_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub lblErrorMessage_Click(sender As Object, e As EventArgs) Handles lblErrorMessage.Click

    End Sub
End Class
