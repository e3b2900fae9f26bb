' Stand-in for the host's IntraSell_Net_Base.AbstractForm: the base of its windows, with a binding
' navigator and a Schliessen button that raises Verlassen.
Public Class AbstractForm
    Inherits Form

    Public Event Verlassen()
    Protected Friend ParentBindingNavigator As New BindingNavigator With {.Name = "ParentBindingNavigator"}
    Protected Friend WithEvents ButtonSchliessen As New Button With {.Name = "ButtonSchliessen", .Text = "Schliessen", .Size = New Drawing.Size(64, 64)}

    Public Sub New()
        Controls.Add(ParentBindingNavigator)
        Controls.Add(ButtonSchliessen)
    End Sub

    Private Sub ButtonSchliessen_Click(sender As Object, e As EventArgs) Handles ButtonSchliessen.Click
        RaiseEvent Verlassen()
    End Sub
End Class
