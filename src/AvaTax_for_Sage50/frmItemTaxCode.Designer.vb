Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemTaxCode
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labelItemID = New System.Windows.Forms.Label()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.lvItemTaxCode = New System.Windows.Forms.ListView()
        Me.colTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 54)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Tax Code:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Item ID:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelItemID
        '
        Me.labelItemID.AutoSize = True
        Me.labelItemID.Location = New System.Drawing.Point(103, 15)
        Me.labelItemID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labelItemID.Name = "labelItemID"
        Me.labelItemID.Size = New System.Drawing.Size(94, 13)
        Me.labelItemID.TabIndex = 7
        Me.labelItemID.Text = "Item ID goes here."
        Me.labelItemID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'buttonOK
        '
        Me.buttonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonOK.Location = New System.Drawing.Point(749, 457)
        Me.buttonOK.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(123, 34)
        Me.buttonOK.TabIndex = 8
        Me.buttonOK.Text = "OK"
        Me.buttonOK.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonCancel.Location = New System.Drawing.Point(891, 457)
        Me.buttonCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(123, 34)
        Me.buttonCancel.TabIndex = 9
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'lvItemTaxCode
        '
        Me.lvItemTaxCode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItemTaxCode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTaxCode, Me.colDescription})
        Me.lvItemTaxCode.GridLines = True
        Me.lvItemTaxCode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvItemTaxCode.HideSelection = False
        Me.lvItemTaxCode.Location = New System.Drawing.Point(99, 49)
        Me.lvItemTaxCode.Margin = New System.Windows.Forms.Padding(4)
        Me.lvItemTaxCode.MultiSelect = False
        Me.lvItemTaxCode.Name = "lvItemTaxCode"
        Me.lvItemTaxCode.Size = New System.Drawing.Size(913, 383)
        Me.lvItemTaxCode.TabIndex = 1
        Me.lvItemTaxCode.UseCompatibleStateImageBehavior = False
        Me.lvItemTaxCode.View = System.Windows.Forms.View.Details
        '
        'colTaxCode
        '
        Me.colTaxCode.Text = "Tax Code"
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 844
        '
        'frmItemTaxCode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1029, 506)
        Me.Controls.Add(Me.lvItemTaxCode)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonOK)
        Me.Controls.Add(Me.labelItemID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmItemTaxCode"
        Me.Text = "Item Tax Code"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labelItemID As System.Windows.Forms.Label
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents lvItemTaxCode As System.Windows.Forms.ListView
    Friend WithEvents colTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
End Class
End Namespace
