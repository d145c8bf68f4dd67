Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTCustomerAddress
    Inherits frmPTAddress

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmPTCustomerAddress
        '
        Me.Name = "frmPTCustomerAddress"
        Me.Text = "Customer Address Validation"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
