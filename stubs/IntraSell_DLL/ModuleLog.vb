' Stand-in for the host's IntraSell_DLL.ModuleLog: a dated line each in IntraSell.log beside the program.
Public Module ModuleLog
    Public Sub WriteLog(text As String)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IntraSell.log"),
                              String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", Now, text, Environment.NewLine))
    End Sub

    Public Sub WriteLog(ex As Exception)
        WriteLog(ex.ToString())
    End Sub
End Module
