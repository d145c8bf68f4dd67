Namespace AvaTax_for_Sage50
Partial Class formMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        fsw.EnableRaisingEvents = False
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim Label2 As System.Windows.Forms.Label
        Me.groupBoxTaxServiceMethods = New System.Windows.Forms.GroupBox
        Me.buttonComputeTaxes = New System.Windows.Forms.Button
        Me.buttonReconcileTaxHistory = New System.Windows.Forms.Button
        Me.buttonGetTaxHistory = New System.Windows.Forms.Button
        Me.buttonCommitTax = New System.Windows.Forms.Button
        Me.buttonCancelTax = New System.Windows.Forms.Button
        Me.buttonGetTax = New System.Windows.Forms.Button
        Me.buttonClose = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTaxCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblSage50Company = New System.Windows.Forms.Label
        Me.ButtonSelectJournalTransaction = New System.Windows.Forms.Button
        Me.GroupBoxTransaction = New System.Windows.Forms.GroupBox
        Me.lvTransactions = New System.Windows.Forms.ListView
        Me.lvHdrType = New System.Windows.Forms.ColumnHeader
        Me.lvHdrDate = New System.Windows.Forms.ColumnHeader
        Me.lvHdrReferenceNo = New System.Windows.Forms.ColumnHeader
        Me.lvHdrToFrom = New System.Windows.Forms.ColumnHeader
        Me.lvHdrAmount = New System.Windows.Forms.ColumnHeader
        Me.lvHdrTax = New System.Windows.Forms.ColumnHeader
        Me.lvHdrStatus = New System.Windows.Forms.ColumnHeader
        Me.lvCustomerIndex = New System.Windows.Forms.ColumnHeader
        Me.lvHdrCustomerPO = New System.Windows.Forms.ColumnHeader
        Label2 = New System.Windows.Forms.Label
        Me.groupBoxTaxServiceMethods.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBoxTransaction.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(23, 46)
        Label2.Name = "label1"
        Label2.Size = New System.Drawing.Size(106, 13)
        Label2.TabIndex = 16
        Label2.Text = "Sage50 Company:"
        '
        'groupBoxTaxServiceMethods
        '
        Me.groupBoxTaxServiceMethods.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonComputeTaxes)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonReconcileTaxHistory)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonGetTaxHistory)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonCommitTax)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonCancelTax)
        Me.groupBoxTaxServiceMethods.Controls.Add(Me.buttonGetTax)
        Me.groupBoxTaxServiceMethods.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBoxTaxServiceMethods.Location = New System.Drawing.Point(20, 415)
        Me.groupBoxTaxServiceMethods.Name = "groupBoxTaxServiceMethods"
        Me.groupBoxTaxServiceMethods.Size = New System.Drawing.Size(843, 101)
        Me.groupBoxTaxServiceMethods.TabIndex = 2
        Me.groupBoxTaxServiceMethods.TabStop = False
        Me.groupBoxTaxServiceMethods.Text = "Tax Service Methods"
        '
        'buttonComputeTaxes
        '
        Me.buttonComputeTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonComputeTaxes.Location = New System.Drawing.Point(37, 22)
        Me.buttonComputeTaxes.Name = "buttonComputeTaxes"
        Me.buttonComputeTaxes.Size = New System.Drawing.Size(202, 28)
        Me.buttonComputeTaxes.TabIndex = 12
        Me.buttonComputeTaxes.Text = "Compute Taxes"
        '
        'buttonReconcileTaxHistory
        '
        Me.buttonReconcileTaxHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonReconcileTaxHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonReconcileTaxHistory.Location = New System.Drawing.Point(620, 22)
        Me.buttonReconcileTaxHistory.Name = "buttonReconcileTaxHistory"
        Me.buttonReconcileTaxHistory.Size = New System.Drawing.Size(202, 28)
        Me.buttonReconcileTaxHistory.TabIndex = 11
        Me.buttonReconcileTaxHistory.Text = "AvaTax Service Tax History"
        '
        'buttonGetTaxHistory
        '
        Me.buttonGetTaxHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonGetTaxHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonGetTaxHistory.Location = New System.Drawing.Point(620, 57)
        Me.buttonGetTaxHistory.Name = "buttonGetTaxHistory"
        Me.buttonGetTaxHistory.Size = New System.Drawing.Size(202, 27)
        Me.buttonGetTaxHistory.TabIndex = 10
        Me.buttonGetTaxHistory.Text = "Get Tax History"
        Me.buttonGetTaxHistory.Visible = False
        '
        'buttonCommitTax
        '
        Me.buttonCommitTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonCommitTax.Location = New System.Drawing.Point(37, 57)
        Me.buttonCommitTax.Name = "buttonCommitTax"
        Me.buttonCommitTax.Size = New System.Drawing.Size(202, 27)
        Me.buttonCommitTax.TabIndex = 7
        Me.buttonCommitTax.Text = "Commit"
        '
        'buttonCancelTax
        '
        Me.buttonCancelTax.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.buttonCancelTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonCancelTax.Location = New System.Drawing.Point(328, 57)
        Me.buttonCancelTax.Name = "buttonCancelTax"
        Me.buttonCancelTax.Size = New System.Drawing.Size(201, 27)
        Me.buttonCancelTax.TabIndex = 8
        Me.buttonCancelTax.Text = "Delete from AvaTax Service"
        '
        'buttonGetTax
        '
        Me.buttonGetTax.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.buttonGetTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonGetTax.Location = New System.Drawing.Point(328, 22)
        Me.buttonGetTax.Name = "buttonGetTax"
        Me.buttonGetTax.Size = New System.Drawing.Size(201, 28)
        Me.buttonGetTax.TabIndex = 5
        Me.buttonGetTax.Text = "Show Detail"
        '
        'buttonClose
        '
        Me.buttonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(741, 520)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(101, 27)
        Me.buttonClose.TabIndex = 13
        Me.buttonClose.Text = "Close"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(23, 546)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(830, 22)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Status information goes here"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurationToolStripMenuItem, Me.SetTaxCodesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(93, 20)
        Me.ConfigurationToolStripMenuItem.Tag = ""
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        Me.ConfigurationToolStripMenuItem.ToolTipText = "Click to configure application"
        '
        'SetTaxCodesToolStripMenuItem
        '
        Me.SetTaxCodesToolStripMenuItem.Name = "SetTaxCodesToolStripMenuItem"
        Me.SetTaxCodesToolStripMenuItem.Size = New System.Drawing.Size(147, 20)
        Me.SetTaxCodesToolStripMenuItem.Text = "Set Customer Tax Codes"
        Me.SetTaxCodesToolStripMenuItem.ToolTipText = "Click to set Customer tax codes"
        '
        'lblSage50Company
        '
        Me.lblSage50Company.AutoSize = True
        Me.lblSage50Company.Location = New System.Drawing.Point(157, 46)
        Me.lblSage50Company.Name = "lblSage50Company"
        Me.lblSage50Company.Size = New System.Drawing.Size(186, 13)
        Me.lblSage50Company.TabIndex = 17
        Me.lblSage50Company.Text = "Sage50 company name is put here."
        '
        'ButtonSelectJournalTransaction
        '
        Me.ButtonSelectJournalTransaction.Location = New System.Drawing.Point(26, 75)
        Me.ButtonSelectJournalTransaction.Name = "ButtonSelectJournalTransaction"
        Me.ButtonSelectJournalTransaction.Size = New System.Drawing.Size(188, 28)
        Me.ButtonSelectJournalTransaction.TabIndex = 18
        Me.ButtonSelectJournalTransaction.Tag = ""
        Me.ButtonSelectJournalTransaction.Text = "Select Journal Transaction(s)"
        Me.ButtonSelectJournalTransaction.UseVisualStyleBackColor = True
        '
        'GroupBoxTransaction
        '
        Me.GroupBoxTransaction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTransaction.Controls.Add(Me.lvTransactions)
        Me.GroupBoxTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxTransaction.Location = New System.Drawing.Point(18, 118)
        Me.GroupBoxTransaction.Name = "GroupBoxTransaction"
        Me.GroupBoxTransaction.Size = New System.Drawing.Size(845, 290)
        Me.GroupBoxTransaction.TabIndex = 19
        Me.GroupBoxTransaction.TabStop = False
        Me.GroupBoxTransaction.Text = "Transactions to Process"
        '
        'lvTransactions
        '
        Me.lvTransactions.AllowColumnReorder = True
        Me.lvTransactions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvTransactions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvHdrType, Me.lvHdrDate, Me.lvHdrReferenceNo, Me.lvHdrToFrom, Me.lvHdrAmount, Me.lvHdrTax, Me.lvHdrStatus, Me.lvHdrCustomerPO, Me.lvCustomerIndex})
        Me.lvTransactions.Enabled = False
        Me.lvTransactions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvTransactions.FullRowSelect = True
        Me.lvTransactions.Location = New System.Drawing.Point(8, 22)
        Me.lvTransactions.Name = "lvTransactions"
        Me.lvTransactions.Size = New System.Drawing.Size(827, 262)
        Me.lvTransactions.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvTransactions.TabIndex = 3
        Me.lvTransactions.UseCompatibleStateImageBehavior = False
        Me.lvTransactions.View = System.Windows.Forms.View.Details
        '
        'lvHdrType
        '
        Me.lvHdrType.Text = "Type"
        Me.lvHdrType.Width = 100
        '
        'lvHdrDate
        '
        Me.lvHdrDate.Text = "Date"
        Me.lvHdrDate.Width = 70
        '
        'lvHdrReferenceNo
        '
        Me.lvHdrReferenceNo.Text = "Reference No."
        Me.lvHdrReferenceNo.Width = 130
        '
        'lvHdrToFrom
        '
        Me.lvHdrToFrom.Text = "Customer"
        Me.lvHdrToFrom.Width = 150
        '
        'lvHdrAmount
        '
        Me.lvHdrAmount.Text = "Total Amount"
        Me.lvHdrAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lvHdrAmount.Width = 80
        '
        'lvHdrTax
        '
        Me.lvHdrTax.Text = "Tax"
        Me.lvHdrTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvHdrStatus
        '
        Me.lvHdrStatus.DisplayIndex = 7
        Me.lvHdrStatus.Text = "Status"
        Me.lvHdrStatus.Width = 115
        '
        'lvCustomerIndex
        '
        Me.lvCustomerIndex.DisplayIndex = 6
        Me.lvCustomerIndex.Text = "CustomerIndex"
        Me.lvCustomerIndex.Width = 0
        '
        'lvHdrCustomerPO
        '
        Me.lvHdrCustomerPO.DisplayIndex = 8
        Me.lvHdrCustomerPO.Text = "Customer PO"
        Me.lvHdrCustomerPO.Width = 115
        '
        'formMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.buttonClose
        Me.ClientSize = New System.Drawing.Size(900, 577)
        Me.Controls.Add(Me.GroupBoxTransaction)
        Me.Controls.Add(Me.ButtonSelectJournalTransaction)
        Me.Controls.Add(Me.lblSage50Company)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.groupBoxTaxServiceMethods)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "formMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AvaTax for Sage 50 US Edition (Peachtree), V1.1.3"
        Me.groupBoxTaxServiceMethods.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBoxTransaction.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend groupBoxTaxServiceMethods As System.Windows.Forms.GroupBox
    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private lblStatus As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSage50Company As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectJournalTransaction As System.Windows.Forms.Button
    Friend WithEvents buttonGetTax As System.Windows.Forms.Button
    Friend WithEvents buttonCancelTax As System.Windows.Forms.Button
    Friend WithEvents buttonCommitTax As System.Windows.Forms.Button
    Friend WithEvents buttonGetTaxHistory As System.Windows.Forms.Button
    Friend WithEvents buttonReconcileTaxHistory As System.Windows.Forms.Button
    Friend WithEvents GroupBoxTransaction As System.Windows.Forms.GroupBox
    Friend WithEvents lvTransactions As System.Windows.Forms.ListView
    Friend WithEvents lvHdrType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrReferenceNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrToFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvCustomerIndex As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvHdrTax As System.Windows.Forms.ColumnHeader
    Friend WithEvents buttonComputeTaxes As System.Windows.Forms.Button
    Friend WithEvents SetTaxCodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvHdrCustomerPO As System.Windows.Forms.ColumnHeader

End Class
End Namespace
