' Stand-in for the host's IntraSell_DLL.ModuleCommons: runs commands on the database.
Imports MySql.Data.MySqlClient
Public Module ModuleCommons
    ''' <summary>All rows of the command's result, read into memory.</summary>
    Public Function OpenRecordsetInMemory(cmd As MySqlCommand) As DataTable
        Using Connect(cmd)
            Dim table As New DataTable
            Call New MySqlDataAdapter(cmd).Fill(table)
            Return table
        End Using
    End Function

    Public Sub RunSQL(cmd As MySqlCommand)
        Using Connect(cmd)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' A command without a connection gets one on GetConnString, opened here and handed back to be
    ''' closed after use; a command's own connection is left as it is (Nothing is handed back).
    ''' </summary>
    Private Function Connect(cmd As MySqlCommand) As MySqlConnection
        If cmd.Connection IsNot Nothing Then Return Nothing
        cmd.Connection = New MySqlConnection(GetConnString())
        cmd.Connection.Open()
        Return cmd.Connection
    End Function

    Public Function IsNull(value As Object) As Boolean
        Return value Is Nothing OrElse IsDBNull(value)
    End Function
End Module
