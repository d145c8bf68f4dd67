Namespace AvaTax_for_Peachtree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTaxcodes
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
        Me.lvTaxCodes = New System.Windows.Forms.ListView
        Me.CustomerID = New System.Windows.Forms.ColumnHeader
        Me.CustomerName = New System.Windows.Forms.ColumnHeader
        Me.CustomerCity = New System.Windows.Forms.ColumnHeader
        Me.CustomerState = New System.Windows.Forms.ColumnHeader
        Me.Type = New System.Windows.Forms.ColumnHeader
        Me.TaxCode = New System.Windows.Forms.ColumnHeader
        Me.CustomerIndex = New System.Windows.Forms.ColumnHeader
        Me.AddressTypeNumber = New System.Windows.Forms.ColumnHeader
        Me.btnCheckAll = New System.Windows.Forms.Button
        Me.btnUncheckAll = New System.Windows.Forms.Button
        Me.btnUncheckSelected = New System.Windows.Forms.Button
        Me.btnCheckSelected = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbTaxCodes = New System.Windows.Forms.ComboBox
        Me.btnChangeTaxCodes = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvTaxCodes
        '
        Me.lvTaxCodes.AllowColumnReorder = True
        Me.lvTaxCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvTaxCodes.CheckBoxes = True
        Me.lvTaxCodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CustomerID, Me.CustomerName, Me.CustomerCity, Me.CustomerState, Me.Type, Me.TaxCode, Me.CustomerIndex, Me.AddressTypeNumber})
        Me.lvTaxCodes.Location = New System.Drawing.Point(16, 27)
        Me.lvTaxCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.lvTaxCodes.Name = "lvTaxCodes"
        Me.lvTaxCodes.Size = New System.Drawing.Size(841, 368)
        Me.lvTaxCodes.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvTaxCodes.TabIndex = 0
        Me.lvTaxCodes.UseCompatibleStateImageBehavior = False
        Me.lvTaxCodes.View = System.Windows.Forms.View.Details
        '
        'CustomerID
        '
        Me.CustomerID.Text = "Customer ID"
        Me.CustomerID.Width = 107
        '
        'CustomerName
        '
        Me.CustomerName.Text = "Customer Name"
        Me.CustomerName.Width = 223
        '
        'CustomerCity
        '
        Me.CustomerCity.Text = "City"
        Me.CustomerCity.Width = 88
        '
        'CustomerState
        '
        Me.CustomerState.Text = "State"
        Me.CustomerState.Width = 44
        '
        'Type
        '
        Me.Type.Text = "Type"
        Me.Type.Width = 66
        '
        'TaxCode
        '
        Me.TaxCode.Text = "Tax Code"
        Me.TaxCode.Width = 82
        '
        'CustomerIndex
        '
        Me.CustomerIndex.Text = "Customer Index"
        Me.CustomerIndex.Width = 0
        '
        'AddressTypeNumber
        '
        Me.AddressTypeNumber.Text = "AddressTypeNumber"
        Me.AddressTypeNumber.Width = 0
        '
        'btnCheckAll
        '
        Me.btnCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckAll.Location = New System.Drawing.Point(21, 412)
        Me.btnCheckAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCheckAll.Name = "btnCheckAll"
        Me.btnCheckAll.Size = New System.Drawing.Size(115, 27)
        Me.btnCheckAll.TabIndex = 1
        Me.btnCheckAll.Text = "Check All"
        Me.btnCheckAll.UseVisualStyleBackColor = True
        '
        'btnUncheckAll
        '
        Me.btnUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckAll.Location = New System.Drawing.Point(21, 448)
        Me.btnUncheckAll.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUncheckAll.Name = "btnUncheckAll"
        Me.btnUncheckAll.Size = New System.Drawing.Size(115, 27)
        Me.btnUncheckAll.TabIndex = 2
        Me.btnUncheckAll.Text = "Uncheck All"
        Me.btnUncheckAll.UseVisualStyleBackColor = True
        '
        'btnUncheckSelected
        '
        Me.btnUncheckSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUncheckSelected.Location = New System.Drawing.Point(157, 448)
        Me.btnUncheckSelected.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUncheckSelected.Name = "btnUncheckSelected"
        Me.btnUncheckSelected.Size = New System.Drawing.Size(151, 27)
        Me.btnUncheckSelected.TabIndex = 4
        Me.btnUncheckSelected.Text = "Uncheck Selected"
        Me.btnUncheckSelected.UseVisualStyleBackColor = True
        '
        'btnCheckSelected
        '
        Me.btnCheckSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckSelected.Location = New System.Drawing.Point(157, 412)
        Me.btnCheckSelected.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCheckSelected.Name = "btnCheckSelected"
        Me.btnCheckSelected.Size = New System.Drawing.Size(151, 27)
        Me.btnCheckSelected.TabIndex = 3
        Me.btnCheckSelected.Text = "Check Selected"
        Me.btnCheckSelected.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Select addresses for which you want to change the Tax Code:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(337, 417)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Select new Tax Code:"
        '
        'cbTaxCodes
        '
        Me.cbTaxCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbTaxCodes.FormattingEnabled = True
        Me.cbTaxCodes.Location = New System.Drawing.Point(497, 414)
        Me.cbTaxCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.cbTaxCodes.Name = "cbTaxCodes"
        Me.cbTaxCodes.Size = New System.Drawing.Size(151, 21)
        Me.cbTaxCodes.TabIndex = 7
        '
        'btnChangeTaxCodes
        '
        Me.btnChangeTaxCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeTaxCodes.Location = New System.Drawing.Point(497, 448)
        Me.btnChangeTaxCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.btnChangeTaxCodes.Name = "btnChangeTaxCodes"
        Me.btnChangeTaxCodes.Size = New System.Drawing.Size(151, 27)
        Me.btnChangeTaxCodes.TabIndex = 8
        Me.btnChangeTaxCodes.Text = "Change Tax Codes"
        Me.btnChangeTaxCodes.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(744, 448)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(115, 27)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close Form"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSetTaxcodes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(875, 490)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnChangeTaxCodes)
        Me.Controls.Add(Me.cbTaxCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnUncheckSelected)
        Me.Controls.Add(Me.btnCheckSelected)
        Me.Controls.Add(Me.btnUncheckAll)
        Me.Controls.Add(Me.btnCheckAll)
        Me.Controls.Add(Me.lvTaxCodes)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSetTaxcodes"
        Me.Text = "Set Customer Tax Codes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvTaxCodes As System.Windows.Forms.ListView
    Friend WithEvents CustomerID As System.Windows.Forms.ColumnHeader
    Friend WithEvents TaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents CustomerName As System.Windows.Forms.ColumnHeader
    Friend WithEvents [Type] As System.Windows.Forms.ColumnHeader
    Friend WithEvents CustomerCity As System.Windows.Forms.ColumnHeader
    Friend WithEvents CustomerState As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCheckAll As System.Windows.Forms.Button
    Friend WithEvents btnUncheckAll As System.Windows.Forms.Button
    Friend WithEvents btnUncheckSelected As System.Windows.Forms.Button
    Friend WithEvents btnCheckSelected As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbTaxCodes As System.Windows.Forms.ComboBox
    Friend WithEvents btnChangeTaxCodes As System.Windows.Forms.Button
    Friend WithEvents CustomerIndex As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddressTypeNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
End Namespace
