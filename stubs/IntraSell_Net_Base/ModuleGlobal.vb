' Stand-in for the host's IntraSell_Net_Base.ModuleGlobal: the commands that the host sends its modules.
Public Module ModuleGlobal
    Public Event CommandRequestEvent(cmd As IntraSellCommand)

    Public Sub RaiseCommandRequest(cmd As IntraSellCommand)
        RaiseEvent CommandRequestEvent(cmd)
    End Sub
End Module

Public Enum IntraSellCommands
    DRUCKE_BARCODE
End Enum

Public Class IntraSellCommand
    Public command As IntraSellCommands

    ''' <summary>The fields as text, e.g. "Typ=LI;Nummer=5;command=DRUCKE_BARCODE".</summary>
    Public Function Serialize() As String
        Return String.Join(";", From f In Me.GetType().GetFields() Select f.Name & "=" & Convert.ToString(f.GetValue(Me)))
    End Function
End Class

Public Class IntraSellVorgangCommand
    Inherits IntraSellCommand
    Public Typ As String
    Public Nummer As Integer
End Class
