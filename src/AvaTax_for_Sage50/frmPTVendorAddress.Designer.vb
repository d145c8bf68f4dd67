Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTVendorAddress
    Inherits frmPTAddress

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmPTVendorAddress
        '
        Me.Name = "frmPTVendorAddress"
        Me.Text = "Vendor Address Validation"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
