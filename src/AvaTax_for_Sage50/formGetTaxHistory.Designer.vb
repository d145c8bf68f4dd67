Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formGetTaxHistory
    Inherits formGetTaxResult

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'formGetTaxHistory
        '
        Me.Name = "formGetTaxHistory"
        Me.Text = "Get Tax History"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
