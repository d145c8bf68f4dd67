Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTCompanyAddress
    Inherits frmPTAddress

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmPTCompanyAddress
        '
        Me.Name = "frmPTCompanyAddress"
        Me.Text = "Company Address Validation"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
