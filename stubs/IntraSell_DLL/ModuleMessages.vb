' Stand-in for the host's IntraSell_DLL.ModuleMessages: an error of the program is logged.
Public Module ModuleMessages
    Public Sub HandleAppError(ex As Exception, sender As Object, flag As Boolean)
        WriteLog(ex)
    End Sub
End Module
