' Stand-in for the host's IntraSell_DLL.FunctionsVars: named settings in the table vars.
Imports MySql.Data.MySqlClient
Public Module FunctionsVars
    Private Function ReadVar(name As String) As Object
        Dim cmd As New MySqlCommand("select Wert from vars where Name=@Name")
        cmd.Parameters.AddWithValue("Name", name)
        Return FirstValue(cmd)
    End Function

    Private Function FirstValue(cmd As MySqlCommand) As Object
        Dim table = OpenRecordsetInMemory(cmd)
        If table.Rows.Count = 0 Then Return Nothing
        Return table.Rows(0)(0)
    End Function

    Public Function ExistsVarValue(name As String) As Boolean
        Return ReadVar(name) IsNot Nothing
    End Function

    ''' <summary>The stored text, "" where the setting is missing or NULL.</summary>
    Public Function VarValue(name As String) As String
        Return String.Format("{0}", ReadVar(name))
    End Function

    Public Function VarValue_Default(name As String, defaultValue As String) As String
        Dim value = ReadVar(name)
        If value Is Nothing Then Return defaultValue
        Return String.Format("{0}", value)
    End Function

    Public Function VarValueBool(name As String) As Boolean
        Return CBool(VarValue(name))
    End Function

    Public Sub SetVarValue(name As String, value As String)
        Dim cmd As New MySqlCommand("replace into vars (Name, Wert) values (@Name, @Wert)")
        cmd.Parameters.AddWithValue("Name", name)
        cmd.Parameters.AddWithValue("Wert", value)
        RunSQL(cmd)
    End Sub

    Public Sub SetVarValueBool(name As String, value As Boolean)
        SetVarValue(name, value.ToString())
    End Sub

    ''' <summary>The first column of the first row, Nothing where there is none.</summary>
    Public Function FirstRow(sql As String) As Object
        Return FirstValue(New MySqlCommand(sql))
    End Function
End Module
