Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formReconcileTaxHistory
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
        Me.labelFrom = New System.Windows.Forms.Label()
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
        Me.labelTo = New System.Windows.Forms.Label()
        Me.dtpTo = New System.Windows.Forms.DateTimePicker()
        Me.buttonReconcile = New System.Windows.Forms.Button()
        Me.lvDocuments = New System.Windows.Forms.ListView()
        Me.labelCount = New System.Windows.Forms.Label()
        Me.buttonClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'labelFrom
        '
        Me.labelFrom.Location = New System.Drawing.Point(12, 15)
        Me.labelFrom.Name = "labelFrom"
        Me.labelFrom.Size = New System.Drawing.Size(40, 20)
        Me.labelFrom.Text = "From:"
        '
        'dtpFrom
        '
        Me.dtpFrom.Location = New System.Drawing.Point(55, 12)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(200, 20)
        Me.dtpFrom.TabIndex = 0
        '
        'labelTo
        '
        Me.labelTo.Location = New System.Drawing.Point(270, 15)
        Me.labelTo.Name = "labelTo"
        Me.labelTo.Size = New System.Drawing.Size(30, 20)
        Me.labelTo.Text = "To:"
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(300, 12)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(200, 20)
        Me.dtpTo.TabIndex = 1
        '
        'buttonReconcile
        '
        Me.buttonReconcile.Location = New System.Drawing.Point(520, 10)
        Me.buttonReconcile.Name = "buttonReconcile"
        Me.buttonReconcile.Size = New System.Drawing.Size(200, 25)
        Me.buttonReconcile.TabIndex = 2
        Me.buttonReconcile.Text = "Reconcile Tax History"
        '
        'lvDocuments
        '
        Me.lvDocuments.FullRowSelect = True
        Me.lvDocuments.Location = New System.Drawing.Point(12, 45)
        Me.lvDocuments.Name = "lvDocuments"
        Me.lvDocuments.Size = New System.Drawing.Size(740, 330)
        Me.lvDocuments.TabIndex = 3
        Me.lvDocuments.View = System.Windows.Forms.View.Details
        '
        'labelCount
        '
        Me.labelCount.Location = New System.Drawing.Point(12, 385)
        Me.labelCount.Name = "labelCount"
        Me.labelCount.Size = New System.Drawing.Size(400, 20)
        '
        'buttonClose
        '
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(652, 382)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(100, 25)
        Me.buttonClose.TabIndex = 4
        Me.buttonClose.Text = "Close"
        '
        'formReconcileTaxHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buttonClose
        Me.ClientSize = New System.Drawing.Size(764, 416)
        Me.Controls.Add(Me.labelFrom)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.labelTo)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.buttonReconcile)
        Me.Controls.Add(Me.lvDocuments)
        Me.Controls.Add(Me.labelCount)
        Me.Controls.Add(Me.buttonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formReconcileTaxHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AvaTax Service Tax History"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labelFrom As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents labelTo As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents buttonReconcile As System.Windows.Forms.Button
    Friend WithEvents lvDocuments As System.Windows.Forms.ListView
    Friend WithEvents labelCount As System.Windows.Forms.Label
    Friend WithEvents buttonClose As System.Windows.Forms.Button
End Class
End Namespace
