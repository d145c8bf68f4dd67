Namespace AvaTax_for_Sage50
Partial Class formGetTax
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container = Nothing

    Private WithEvents buttonGetTax As System.Windows.Forms.Button
    Private label4 As System.Windows.Forms.Label
    Private labelBillToName As System.Windows.Forms.Label
    Private labelBillToLine2 As System.Windows.Forms.Label
    Private labelBillToLine1 As System.Windows.Forms.Label
    Private labelBillToLine4 As System.Windows.Forms.Label
    Private labelShipToLine4 As System.Windows.Forms.Label
    Private labelShipToLine3 As System.Windows.Forms.Label
    Private labelShipToLine2 As System.Windows.Forms.Label
    Private labelShipToLine1 As System.Windows.Forms.Label
    Private labelShipToName As System.Windows.Forms.Label
    Private label24 As System.Windows.Forms.Label
    Private lblStatus As System.Windows.Forms.Label
    Private gridLines As System.Windows.Forms.DataGrid
    Private label2 As System.Windows.Forms.Label
    Private lbl_LocationCode As System.Windows.Forms.Label
    Private textLocationCode As System.Windows.Forms.TextBox
    Private labelBillToLine3 As System.Windows.Forms.Label
    Private WithEvents labelCustomerID As System.Windows.Forms.Label
    Private WithEvents buttonClose As System.Windows.Forms.Button
    Private WithEvents labelDocumentType As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents LabelDate As System.Windows.Forms.Label
    Private WithEvents LabelReferenceTitle As System.Windows.Forms.Label
    Private WithEvents labelReferenceNo As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents LabelDocumentCode As System.Windows.Forms.Label
    Private WithEvents LabelCustomerPOTitle As System.Windows.Forms.Label
    Private WithEvents LabelCustomerPO As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents labelSalesRep As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents labelResaleNo As System.Windows.Forms.Label
    Private WithEvents labelTax As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents labelTotal As System.Windows.Forms.Label
    Private WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents chkUpdatePeachtree As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents textCustomerUseType As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerUseTypeDescription As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.buttonGetTax = New System.Windows.Forms.Button
        Me.buttonClose = New System.Windows.Forms.Button
        Me.label4 = New System.Windows.Forms.Label
        Me.labelBillToName = New System.Windows.Forms.Label
        Me.labelBillToLine2 = New System.Windows.Forms.Label
        Me.labelBillToLine1 = New System.Windows.Forms.Label
        Me.labelBillToLine4 = New System.Windows.Forms.Label
        Me.labelShipToLine4 = New System.Windows.Forms.Label
        Me.labelShipToLine3 = New System.Windows.Forms.Label
        Me.labelShipToLine2 = New System.Windows.Forms.Label
        Me.labelShipToLine1 = New System.Windows.Forms.Label
        Me.labelShipToName = New System.Windows.Forms.Label
        Me.label24 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.gridLines = New System.Windows.Forms.DataGrid
        Me.label2 = New System.Windows.Forms.Label
        Me.textLocationCode = New System.Windows.Forms.TextBox
        Me.lbl_LocationCode = New System.Windows.Forms.Label
        Me.labelBillToLine3 = New System.Windows.Forms.Label
        Me.labelCustomerID = New System.Windows.Forms.Label
        Me.labelDocumentType = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelDate = New System.Windows.Forms.Label
        Me.LabelReferenceTitle = New System.Windows.Forms.Label
        Me.labelReferenceNo = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LabelDocumentCode = New System.Windows.Forms.Label
        Me.LabelCustomerPOTitle = New System.Windows.Forms.Label
        Me.LabelCustomerPO = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.labelSalesRep = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.labelResaleNo = New System.Windows.Forms.Label
        Me.labelTax = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.labelTotal = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.chkUpdatePeachtree = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.textCustomerUseType = New System.Windows.Forms.TextBox()
        Me.lblCustomerUseTypeDescription = New System.Windows.Forms.Label()
        Dim Label1 As System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label()
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(29, 10)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(68, 13)
        Label1.TabIndex = 0
        Label1.Text = "Customer ID:"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'buttonGetTax
        '
        Me.buttonGetTax.Location = New System.Drawing.Point(760, 595)
        Me.buttonGetTax.Name = "buttonGetTax"
        Me.buttonGetTax.Size = New System.Drawing.Size(88, 28)
        Me.buttonGetTax.TabIndex = 4
        Me.buttonGetTax.Text = "Get Tax"
        '
        'buttonClose
        '
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.Location = New System.Drawing.Point(856, 595)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(90, 28)
        Me.buttonClose.TabIndex = 5
        Me.buttonClose.Text = "Close"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(29, 42)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(57, 23)
        Me.label4.TabIndex = 4
        Me.label4.Text = "Bill To:"
        '
        'labelBillToName
        '
        Me.labelBillToName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToName.Location = New System.Drawing.Point(71, 42)
        Me.labelBillToName.Name = "labelBillToName"
        Me.labelBillToName.Size = New System.Drawing.Size(276, 23)
        Me.labelBillToName.TabIndex = 12
        Me.labelBillToName.Text = "Name"
        '
        'labelBillToLine2
        '
        Me.labelBillToLine2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine2.Location = New System.Drawing.Point(71, 88)
        Me.labelBillToLine2.Name = "labelBillToLine2"
        Me.labelBillToLine2.Size = New System.Drawing.Size(276, 23)
        Me.labelBillToLine2.TabIndex = 14
        Me.labelBillToLine2.Text = "Address Line 2"
        '
        'labelBillToLine1
        '
        Me.labelBillToLine1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine1.Location = New System.Drawing.Point(71, 65)
        Me.labelBillToLine1.Name = "labelBillToLine1"
        Me.labelBillToLine1.Size = New System.Drawing.Size(276, 23)
        Me.labelBillToLine1.TabIndex = 13
        Me.labelBillToLine1.Text = "Address Line 1"
        '
        'labelBillToLine4
        '
        Me.labelBillToLine4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine4.Location = New System.Drawing.Point(71, 134)
        Me.labelBillToLine4.Name = "labelBillToLine4"
        Me.labelBillToLine4.Size = New System.Drawing.Size(276, 23)
        Me.labelBillToLine4.TabIndex = 16
        Me.labelBillToLine4.Text = "Address Line 4"
        '
        'labelShipToLine4
        '
        Me.labelShipToLine4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine4.Location = New System.Drawing.Point(409, 134)
        Me.labelShipToLine4.Name = "labelShipToLine4"
        Me.labelShipToLine4.Size = New System.Drawing.Size(276, 23)
        Me.labelShipToLine4.TabIndex = 33
        Me.labelShipToLine4.Text = "Address Line 4"
        '
        'labelShipToLine3
        '
        Me.labelShipToLine3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine3.Location = New System.Drawing.Point(409, 111)
        Me.labelShipToLine3.Name = "labelShipToLine3"
        Me.labelShipToLine3.Size = New System.Drawing.Size(276, 23)
        Me.labelShipToLine3.TabIndex = 32
        Me.labelShipToLine3.Text = "Address Line 3"
        '
        'labelShipToLine2
        '
        Me.labelShipToLine2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine2.Location = New System.Drawing.Point(409, 88)
        Me.labelShipToLine2.Name = "labelShipToLine2"
        Me.labelShipToLine2.Size = New System.Drawing.Size(276, 23)
        Me.labelShipToLine2.TabIndex = 31
        Me.labelShipToLine2.Text = "Address Line 2"
        '
        'labelShipToLine1
        '
        Me.labelShipToLine1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToLine1.Location = New System.Drawing.Point(409, 65)
        Me.labelShipToLine1.Name = "labelShipToLine1"
        Me.labelShipToLine1.Size = New System.Drawing.Size(276, 23)
        Me.labelShipToLine1.TabIndex = 30
        Me.labelShipToLine1.Text = "Address Line 1"
        '
        'labelShipToName
        '
        Me.labelShipToName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelShipToName.Location = New System.Drawing.Point(409, 42)
        Me.labelShipToName.Name = "labelShipToName"
        Me.labelShipToName.Size = New System.Drawing.Size(276, 23)
        Me.labelShipToName.TabIndex = 29
        Me.labelShipToName.Text = "Name"
        '
        'label24
        '
        Me.label24.Location = New System.Drawing.Point(354, 42)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(59, 23)
        Me.label24.TabIndex = 21
        Me.label24.Text = "ShipTo:"
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(14, 591)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(738, 23)
        Me.lblStatus.TabIndex = 62
        '
        'gridLines
        '
        Me.gridLines.AllowSorting = False
        Me.gridLines.DataMember = ""
        Me.gridLines.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gridLines.Location = New System.Drawing.Point(7, 222)
        Me.gridLines.Name = "gridLines"
        Me.gridLines.Size = New System.Drawing.Size(943, 318)
        Me.gridLines.TabIndex = 33
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(71, 165)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(144, 23)
        Me.label2.TabIndex = 64
        Me.label2.Text = "Customer/Use Type:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'textLocationCode
        '
        Me.textLocationCode.Location = New System.Drawing.Point(413, 192)
        Me.textLocationCode.Name = "textLocationCode"
        Me.textLocationCode.Size = New System.Drawing.Size(157, 20)
        Me.textLocationCode.TabIndex = 26
        '
        'lbl_LocationCode
        '
        Me.lbl_LocationCode.Location = New System.Drawing.Point(409, 165)
        Me.lbl_LocationCode.Name = "lbl_LocationCode"
        Me.lbl_LocationCode.Size = New System.Drawing.Size(125, 23)
        Me.lbl_LocationCode.TabIndex = 66
        Me.lbl_LocationCode.Text = "Location Code:"
        Me.lbl_LocationCode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'labelBillToLine3
        '
        Me.labelBillToLine3.BackColor = System.Drawing.SystemColors.Control
        Me.labelBillToLine3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelBillToLine3.Location = New System.Drawing.Point(71, 111)
        Me.labelBillToLine3.Name = "labelBillToLine3"
        Me.labelBillToLine3.Size = New System.Drawing.Size(276, 23)
        Me.labelBillToLine3.TabIndex = 15
        Me.labelBillToLine3.Text = "Address Line 3"
        '
        'labelCustomerID
        '
        Me.labelCustomerID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelCustomerID.Location = New System.Drawing.Point(120, 10)
        Me.labelCustomerID.Name = "labelCustomerID"
        Me.labelCustomerID.Size = New System.Drawing.Size(203, 23)
        Me.labelCustomerID.TabIndex = 1
        Me.labelCustomerID.Text = "Customer ID"
        '
        'labelDocumentType
        '
        Me.labelDocumentType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDocumentType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelDocumentType.Location = New System.Drawing.Point(756, 10)
        Me.labelDocumentType.Name = "labelDocumentType"
        Me.labelDocumentType.Size = New System.Drawing.Size(188, 23)
        Me.labelDocumentType.TabIndex = 89
        Me.labelDocumentType.Text = "DocumentType"
        Me.labelDocumentType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(692, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 23)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Date:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDate
        '
        Me.LabelDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelDate.Location = New System.Drawing.Point(790, 42)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(156, 23)
        Me.LabelDate.TabIndex = 91
        Me.LabelDate.Text = "Date"
        '
        'LabelReferenceTitle
        '
        Me.LabelReferenceTitle.Location = New System.Drawing.Point(692, 65)
        Me.LabelReferenceTitle.Name = "LabelReferenceTitle"
        Me.LabelReferenceTitle.Size = New System.Drawing.Size(90, 23)
        Me.LabelReferenceTitle.TabIndex = 92
        Me.LabelReferenceTitle.Text = "Ref No:"
        Me.LabelReferenceTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelReferenceNo
        '
        Me.labelReferenceNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelReferenceNo.Location = New System.Drawing.Point(790, 65)
        Me.labelReferenceNo.Name = "labelReferenceNo"
        Me.labelReferenceNo.Size = New System.Drawing.Size(156, 23)
        Me.labelReferenceNo.TabIndex = 93
        Me.labelReferenceNo.Text = "Reference No"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(674, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 23)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = "Document Code:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDocumentCode
        '
        Me.LabelDocumentCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelDocumentCode.Location = New System.Drawing.Point(790, 88)
        Me.LabelDocumentCode.Name = "LabelDocumentCode"
        Me.LabelDocumentCode.Size = New System.Drawing.Size(156, 23)
        Me.LabelDocumentCode.TabIndex = 95
        Me.LabelDocumentCode.Text = "Document Code"
        '
        'LabelCustomerPOTitle
        '
        Me.LabelCustomerPOTitle.Location = New System.Drawing.Point(674, 111)
        Me.LabelCustomerPOTitle.Name = "LabelCustomerPOTitle"
        Me.LabelCustomerPOTitle.Size = New System.Drawing.Size(108, 23)
        Me.LabelCustomerPOTitle.TabIndex = 96
        Me.LabelCustomerPOTitle.Text = "Customer PO:"
        Me.LabelCustomerPOTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelCustomerPO
        '
        Me.LabelCustomerPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelCustomerPO.Location = New System.Drawing.Point(790, 111)
        Me.LabelCustomerPO.Name = "LabelCustomerPO"
        Me.LabelCustomerPO.Size = New System.Drawing.Size(156, 23)
        Me.LabelCustomerPO.TabIndex = 97
        Me.LabelCustomerPO.Text = "Customer PO"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(674, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 23)
        Me.Label6.TabIndex = 98
        Me.Label6.Text = "Sales Rep:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelSalesRep
        '
        Me.labelSalesRep.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelSalesRep.Location = New System.Drawing.Point(788, 134)
        Me.labelSalesRep.Name = "labelSalesRep"
        Me.labelSalesRep.Size = New System.Drawing.Size(156, 23)
        Me.labelSalesRep.TabIndex = 99
        Me.labelSalesRep.Text = "Sales Rep"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(674, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(108, 23)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Resale No.:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelResaleNo
        '
        Me.labelResaleNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelResaleNo.Location = New System.Drawing.Point(788, 157)
        Me.labelResaleNo.Name = "labelResaleNo"
        Me.labelResaleNo.Size = New System.Drawing.Size(156, 23)
        Me.labelResaleNo.TabIndex = 101
        Me.labelResaleNo.Text = "Resale No."
        '
        'labelTax
        '
        Me.labelTax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelTax.Location = New System.Drawing.Point(766, 543)
        Me.labelTax.Name = "labelTax"
        Me.labelTax.Size = New System.Drawing.Size(82, 19)
        Me.labelTax.TabIndex = 105
        Me.labelTax.Text = "Tax"
        Me.labelTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(648, 543)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 19)
        Me.Label10.TabIndex = 104
        Me.Label10.Text = "Tax:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labelTotal
        '
        Me.labelTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labelTotal.Location = New System.Drawing.Point(766, 568)
        Me.labelTotal.Name = "labelTotal"
        Me.labelTotal.Size = New System.Drawing.Size(82, 18)
        Me.labelTotal.TabIndex = 107
        Me.labelTotal.Text = "Total"
        Me.labelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(648, 568)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 18)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Total:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(956, 635)
        Me.ShapeContainer1.TabIndex = 108
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 640
        Me.LineShape1.X2 = 705
        Me.LineShape1.Y1 = 490
        Me.LineShape1.Y2 = 490
        '
        'chkUpdatePeachtree
        '
        Me.chkUpdatePeachtree.Location = New System.Drawing.Point(793, 187)
        Me.chkUpdatePeachtree.Name = "chkUpdatePeachtree"
        Me.chkUpdatePeachtree.Size = New System.Drawing.Size(19, 18)
        Me.chkUpdatePeachtree.TabIndex = 109
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(666, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "Update Sage50:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'textCustomerUseType
        '
        Me.textCustomerUseType.Location = New System.Drawing.Point(74, 192)
        Me.textCustomerUseType.Name = "textCustomerUseType"
        Me.textCustomerUseType.Size = New System.Drawing.Size(36, 20)
        Me.textCustomerUseType.TabIndex = 112
        '
        'lblCustomerUseTypeDescription
        '
        Me.lblCustomerUseTypeDescription.Location = New System.Drawing.Point(118, 195)
        Me.lblCustomerUseTypeDescription.Name = "lblCustomerUseTypeDescription"
        Me.lblCustomerUseTypeDescription.Size = New System.Drawing.Size(285, 15)
        Me.lblCustomerUseTypeDescription.TabIndex = 113
        '
        'formGetTax
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(956, 635)
        Me.Controls.Add(Me.lblCustomerUseTypeDescription)
        Me.Controls.Add(Me.textCustomerUseType)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkUpdatePeachtree)
        Me.Controls.Add(Me.labelTotal)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.labelTax)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.labelResaleNo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.labelSalesRep)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelCustomerPO)
        Me.Controls.Add(Me.LabelCustomerPOTitle)
        Me.Controls.Add(Me.LabelDocumentCode)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.labelReferenceNo)
        Me.Controls.Add(Me.LabelReferenceTitle)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.labelDocumentType)
        Me.Controls.Add(Me.labelCustomerID)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.textLocationCode)
        Me.Controls.Add(Me.lbl_LocationCode)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.gridLines)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.labelShipToLine4)
        Me.Controls.Add(Me.labelShipToLine3)
        Me.Controls.Add(Me.labelShipToLine2)
        Me.Controls.Add(Me.labelShipToLine1)
        Me.Controls.Add(Me.labelShipToName)
        Me.Controls.Add(Me.label24)
        Me.Controls.Add(Me.labelBillToLine4)
        Me.Controls.Add(Me.labelBillToLine3)
        Me.Controls.Add(Me.labelBillToLine2)
        Me.Controls.Add(Me.labelBillToLine1)
        Me.Controls.Add(Me.labelBillToName)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.buttonGetTax)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formGetTax"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Get Tax Request"
        CType(Me.gridLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
