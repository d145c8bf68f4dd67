Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPTAddress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvAddresses = New System.Windows.Forms.ListView()
        Me.buttonValidate = New System.Windows.Forms.Button()
        Me.buttonClose = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvAddresses
        '
        Me.lvAddresses.FullRowSelect = True
        Me.lvAddresses.HideSelection = False
        Me.lvAddresses.Location = New System.Drawing.Point(12, 12)
        Me.lvAddresses.Name = "lvAddresses"
        Me.lvAddresses.Size = New System.Drawing.Size(960, 380)
        Me.lvAddresses.TabIndex = 0
        Me.lvAddresses.View = System.Windows.Forms.View.Details
        '
        'buttonValidate
        '
        Me.buttonValidate.Location = New System.Drawing.Point(12, 402)
        Me.buttonValidate.Name = "buttonValidate"
        Me.buttonValidate.Size = New System.Drawing.Size(160, 26)
        Me.buttonValidate.TabIndex = 1
        Me.buttonValidate.Text = "Validate Address"
        '
        'buttonClose
        '
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(872, 402)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(100, 26)
        Me.buttonClose.TabIndex = 2
        Me.buttonClose.Text = "Close"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(190, 407)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(500, 20)
        '
        'frmPTAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buttonClose
        Me.ClientSize = New System.Drawing.Size(984, 440)
        Me.Controls.Add(Me.lvAddresses)
        Me.Controls.Add(Me.buttonValidate)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.lblStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPTAddress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Address Validation"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvAddresses As System.Windows.Forms.ListView
    Friend WithEvents buttonValidate As System.Windows.Forms.Button
    Friend WithEvents buttonClose As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
End Namespace
