' Puts an exception's message and stack trace into the error label; any exception while filling
' the label, such as a Nothing argument, is swallowed.
Imports IntraSell_DLL
Public Class ErrorHandler

    Public Sub ShowError(ByVal errorMessage As Exception)
        Try
            lblErrorMessage.Text = errorMessage.Message & " " & errorMessage.StackTrace
        Catch ex1 As Exception

        End Try

    End Sub

    Private Sub ErrorHandler_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub lblErrorMessage_Click(sender As Object, e As EventArgs) Handles lblErrorMessage.Click

    End Sub
End Class
