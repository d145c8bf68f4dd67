Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formGetTaxResult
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
        Me.captionDocCode = New System.Windows.Forms.Label()
        Me.labelDocCode = New System.Windows.Forms.Label()
        Me.captionDocType = New System.Windows.Forms.Label()
        Me.labelDocType = New System.Windows.Forms.Label()
        Me.captionDocDate = New System.Windows.Forms.Label()
        Me.labelDocDate = New System.Windows.Forms.Label()
        Me.captionDocStatus = New System.Windows.Forms.Label()
        Me.labelDocStatus = New System.Windows.Forms.Label()
        Me.captionTotalAmount = New System.Windows.Forms.Label()
        Me.labelTotalAmount = New System.Windows.Forms.Label()
        Me.captionTotalTax = New System.Windows.Forms.Label()
        Me.labelTotalTax = New System.Windows.Forms.Label()
        Me.captionResult = New System.Windows.Forms.Label()
        Me.labelResult = New System.Windows.Forms.Label()
        Me.lvLines = New System.Windows.Forms.ListView()
        Me.lvDetails = New System.Windows.Forms.ListView()
        Me.lstMessages = New System.Windows.Forms.ListBox()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'captionDocCode
        '
        Me.captionDocCode.Location = New System.Drawing.Point(12, 12)
        Me.captionDocCode.Name = "captionDocCode"
        Me.captionDocCode.Size = New System.Drawing.Size(95, 20)
        Me.captionDocCode.Text = "Document Code:"
        '
        'labelDocCode
        '
        Me.labelDocCode.Location = New System.Drawing.Point(112, 12)
        Me.labelDocCode.Name = "labelDocCode"
        Me.labelDocCode.Size = New System.Drawing.Size(120, 20)
        Me.labelDocCode.Text = ""
        '
        'captionDocType
        '
        Me.captionDocType.Location = New System.Drawing.Point(242, 12)
        Me.captionDocType.Name = "captionDocType"
        Me.captionDocType.Size = New System.Drawing.Size(95, 20)
        Me.captionDocType.Text = "Document Type:"
        '
        'labelDocType
        '
        Me.labelDocType.Location = New System.Drawing.Point(342, 12)
        Me.labelDocType.Name = "labelDocType"
        Me.labelDocType.Size = New System.Drawing.Size(120, 20)
        Me.labelDocType.Text = ""
        '
        'captionDocDate
        '
        Me.captionDocDate.Location = New System.Drawing.Point(472, 12)
        Me.captionDocDate.Name = "captionDocDate"
        Me.captionDocDate.Size = New System.Drawing.Size(95, 20)
        Me.captionDocDate.Text = "Document Date:"
        '
        'labelDocDate
        '
        Me.labelDocDate.Location = New System.Drawing.Point(572, 12)
        Me.labelDocDate.Name = "labelDocDate"
        Me.labelDocDate.Size = New System.Drawing.Size(120, 20)
        Me.labelDocDate.Text = ""
        '
        'captionDocStatus
        '
        Me.captionDocStatus.Location = New System.Drawing.Point(702, 12)
        Me.captionDocStatus.Name = "captionDocStatus"
        Me.captionDocStatus.Size = New System.Drawing.Size(95, 20)
        Me.captionDocStatus.Text = "Status:"
        '
        'labelDocStatus
        '
        Me.labelDocStatus.Location = New System.Drawing.Point(802, 12)
        Me.labelDocStatus.Name = "labelDocStatus"
        Me.labelDocStatus.Size = New System.Drawing.Size(120, 20)
        Me.labelDocStatus.Text = ""
        '
        'captionTotalAmount
        '
        Me.captionTotalAmount.Location = New System.Drawing.Point(12, 36)
        Me.captionTotalAmount.Name = "captionTotalAmount"
        Me.captionTotalAmount.Size = New System.Drawing.Size(95, 20)
        Me.captionTotalAmount.Text = "Total Amount:"
        '
        'labelTotalAmount
        '
        Me.labelTotalAmount.Location = New System.Drawing.Point(112, 36)
        Me.labelTotalAmount.Name = "labelTotalAmount"
        Me.labelTotalAmount.Size = New System.Drawing.Size(120, 20)
        Me.labelTotalAmount.Text = ""
        '
        'captionTotalTax
        '
        Me.captionTotalTax.Location = New System.Drawing.Point(242, 36)
        Me.captionTotalTax.Name = "captionTotalTax"
        Me.captionTotalTax.Size = New System.Drawing.Size(95, 20)
        Me.captionTotalTax.Text = "Total Tax:"
        '
        'labelTotalTax
        '
        Me.labelTotalTax.Location = New System.Drawing.Point(342, 36)
        Me.labelTotalTax.Name = "labelTotalTax"
        Me.labelTotalTax.Size = New System.Drawing.Size(120, 20)
        Me.labelTotalTax.Text = ""
        '
        'captionResult
        '
        Me.captionResult.Location = New System.Drawing.Point(472, 36)
        Me.captionResult.Name = "captionResult"
        Me.captionResult.Size = New System.Drawing.Size(95, 20)
        Me.captionResult.Text = "Result:"
        '
        'labelResult
        '
        Me.labelResult.Location = New System.Drawing.Point(572, 36)
        Me.labelResult.Name = "labelResult"
        Me.labelResult.Size = New System.Drawing.Size(120, 20)
        Me.labelResult.Text = ""
        '
        'lvLines
        '
        Me.lvLines.FullRowSelect = True
        Me.lvLines.HideSelection = False
        Me.lvLines.Location = New System.Drawing.Point(12, 70)
        Me.lvLines.MultiSelect = False
        Me.lvLines.Name = "lvLines"
        Me.lvLines.Size = New System.Drawing.Size(900, 170)
        Me.lvLines.View = System.Windows.Forms.View.Details
        '
        'lvDetails
        '
        Me.lvDetails.FullRowSelect = True
        Me.lvDetails.HideSelection = False
        Me.lvDetails.Location = New System.Drawing.Point(12, 250)
        Me.lvDetails.MultiSelect = False
        Me.lvDetails.Name = "lvDetails"
        Me.lvDetails.Size = New System.Drawing.Size(900, 150)
        Me.lvDetails.View = System.Windows.Forms.View.Details
        '
        'lstMessages
        '
        Me.lstMessages.Location = New System.Drawing.Point(12, 410)
        Me.lstMessages.Name = "lstMessages"
        Me.lstMessages.Size = New System.Drawing.Size(780, 56)
        '
        'buttonOK
        '
        Me.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOK.Location = New System.Drawing.Point(812, 440)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(100, 26)
        Me.buttonOK.Text = "OK"
        '
        'formGetTaxResult
        '
        Me.AcceptButton = Me.buttonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 478)
        Me.Controls.Add(Me.captionDocCode)
        Me.Controls.Add(Me.labelDocCode)
        Me.Controls.Add(Me.captionDocType)
        Me.Controls.Add(Me.labelDocType)
        Me.Controls.Add(Me.captionDocDate)
        Me.Controls.Add(Me.labelDocDate)
        Me.Controls.Add(Me.captionDocStatus)
        Me.Controls.Add(Me.labelDocStatus)
        Me.Controls.Add(Me.captionTotalAmount)
        Me.Controls.Add(Me.labelTotalAmount)
        Me.Controls.Add(Me.captionTotalTax)
        Me.Controls.Add(Me.labelTotalTax)
        Me.Controls.Add(Me.captionResult)
        Me.Controls.Add(Me.labelResult)
        Me.Controls.Add(Me.lvLines)
        Me.Controls.Add(Me.lvDetails)
        Me.Controls.Add(Me.lstMessages)
        Me.Controls.Add(Me.buttonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formGetTaxResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Get Tax Result"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents captionDocCode As System.Windows.Forms.Label
    Friend WithEvents labelDocCode As System.Windows.Forms.Label
    Friend WithEvents captionDocType As System.Windows.Forms.Label
    Friend WithEvents labelDocType As System.Windows.Forms.Label
    Friend WithEvents captionDocDate As System.Windows.Forms.Label
    Friend WithEvents labelDocDate As System.Windows.Forms.Label
    Friend WithEvents captionDocStatus As System.Windows.Forms.Label
    Friend WithEvents labelDocStatus As System.Windows.Forms.Label
    Friend WithEvents captionTotalAmount As System.Windows.Forms.Label
    Friend WithEvents labelTotalAmount As System.Windows.Forms.Label
    Friend WithEvents captionTotalTax As System.Windows.Forms.Label
    Friend WithEvents labelTotalTax As System.Windows.Forms.Label
    Friend WithEvents captionResult As System.Windows.Forms.Label
    Friend WithEvents labelResult As System.Windows.Forms.Label
    Friend WithEvents lvLines As System.Windows.Forms.ListView
    Friend WithEvents lvDetails As System.Windows.Forms.ListView
    Friend WithEvents lstMessages As System.Windows.Forms.ListBox
    Friend WithEvents buttonOK As System.Windows.Forms.Button
End Class
End Namespace
