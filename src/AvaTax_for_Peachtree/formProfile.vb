' When the form loads, a new TaxSvc is created and the Adapter, Client, Machine and Name values of
' its Profile are copied into four text boxes.
Imports Avalara.AvaTax.Adapter.TaxService

Namespace AvaTax_for_Peachtree
Public Class formProfile

    Private Sub formProfile_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim p As New TaxSvc
        textAdapter.Text = p.Profile.Adapter
        textClient.Text = p.Profile.Client
        textMachine.Text = p.Profile.Machine
        textName.Text = p.Profile.Name
    End Sub
End Class
End Namespace
