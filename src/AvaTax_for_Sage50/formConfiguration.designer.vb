Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formConfiguration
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPagePT = New System.Windows.Forms.TabPage()
        Me.PTextboxCompanyCode = New System.Windows.Forms.TextBox()
        Me.PTLabel3 = New System.Windows.Forms.Label()
        Me.PTLabelVersion = New System.Windows.Forms.Label()
        Me.PTLabel4 = New System.Windows.Forms.Label()
        Me.PTLabelCompanyPath = New System.Windows.Forms.Label()
        Me.PTLabelCompanyName = New System.Windows.Forms.Label()
        Me.PTLabel2 = New System.Windows.Forms.Label()
        Me.PTLabel1 = New System.Windows.Forms.Label()
        Me.PTButtonSelectCompany = New System.Windows.Forms.Button()
        Me.TabPageConn = New System.Windows.Forms.TabPage()
        Me.ConnLabelPlugInVersion = New System.Windows.Forms.Label()
        Me.ConnLabel6 = New System.Windows.Forms.Label()
        Me.ConnLabelMachineName = New System.Windows.Forms.Label()
        Me.ConnLabelAvaTaxOperations = New System.Windows.Forms.Label()
        Me.ConnLabelAvaTaxServiceVersion = New System.Windows.Forms.Label()
        Me.ConnLabelAvaTaxExpires = New System.Windows.Forms.Label()
        Me.ConnLabelAvaTaxClient = New System.Windows.Forms.Label()
        Me.ConnLabel5 = New System.Windows.Forms.Label()
        Me.ConnLabel4 = New System.Windows.Forms.Label()
        Me.ConnLabel2 = New System.Windows.Forms.Label()
        Me.ConnLabel3 = New System.Windows.Forms.Label()
        Me.ConnLabel1 = New System.Windows.Forms.Label()
        Me.ConnGroupBoxAvalaraConfiguration = New System.Windows.Forms.GroupBox()
        Me.ConnTextboxPassword = New System.Windows.Forms.TextBox()
        Me.ConnTextboxUsername = New System.Windows.Forms.TextBox()
        Me.ConnLabelPassword = New System.Windows.Forms.Label()
        Me.ConnLabelUsername = New System.Windows.Forms.Label()
        Me.ConnButtonEdit = New System.Windows.Forms.Button()
        Me.ConnButtonClear = New System.Windows.Forms.Button()
        Me.ConnButtonTestConnection = New System.Windows.Forms.Button()
        Me.ConnTextboxKey = New System.Windows.Forms.TextBox()
        Me.ConnTextboxAccount = New System.Windows.Forms.TextBox()
        Me.ConnTextboxURL = New System.Windows.Forms.TextBox()
        Me.ConnLabelKey = New System.Windows.Forms.Label()
        Me.ConnLabelAccount = New System.Windows.Forms.Label()
        Me.ConnLabelURL = New System.Windows.Forms.Label()
        Me.TabPageTaxCodes = New System.Windows.Forms.TabPage()
        Me.btnUpdateTaxCodes = New System.Windows.Forms.Button()
        Me.buttonTaxCodeSynchronize = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lvItemCodes = New System.Windows.Forms.ListView()
        Me.lvItemCodesItemID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvItemCodesTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvShipOptions = New System.Windows.Forms.ListView()
        Me.lvShipOptionsShipMethod = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvShipOptionsFreightTaxCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageCustomers = New System.Windows.Forms.TabPage()
        Me.buttonCustomerSynchronize = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lvCustomers = New System.Windows.Forms.ListView()
        Me.lvCustomersCustomerID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvCustomersEntityUseCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvCustomersDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageAddress = New System.Windows.Forms.TabPage()
        Me.AddressButtonVendor = New System.Windows.Forms.Button()
        Me.AddressButtonCustomer = New System.Windows.Forms.Button()
        Me.AddressButtonCompany = New System.Windows.Forms.Button()
        Me.AddressCheckBoxReturnAddressInUppercase = New System.Windows.Forms.CheckBox()
        Me.TabPageOptions = New System.Windows.Forms.TabPage()
        Me.cbDefaultTransactionDateRange = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbLogSoap = New System.Windows.Forms.CheckBox()
        Me.cbLogTransactions = New System.Windows.Forms.CheckBox()
        Me.cbLogMessages = New System.Windows.Forms.CheckBox()
        Me.cbLogLevel = New System.Windows.Forms.ComboBox()
        Me.tbLogFile = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEnableLogging = New System.Windows.Forms.Label()
        Me.cbShowAutoUpdateResults = New System.Windows.Forms.CheckBox()
        Me.lblShowAutoUpdateResults = New System.Windows.Forms.Label()
        Me.cbAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbDisableWarningMessages = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbRequestTimeout = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPageAbout = New System.Windows.Forms.TabPage()
        Me.AboutLinkLabelHelpCenter = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.AboutLinkLabelUpdates = New System.Windows.Forms.LinkLabel()
        Me.AboutLabelComment2 = New System.Windows.Forms.Label()
        Me.AboutLabelComment = New System.Windows.Forms.Label()
        Me.AboutLabelSupportTelephone = New System.Windows.Forms.Label()
        Me.AboutLinkLabelSupportInfo = New System.Windows.Forms.LinkLabel()
        Me.AboutLinkLabelTechSupport = New System.Windows.Forms.LinkLabel()
        Me.AboutLinkLabelPublisher = New System.Windows.Forms.LinkLabel()
        Me.AboutLabel8 = New System.Windows.Forms.Label()
        Me.AboutLabel7 = New System.Windows.Forms.Label()
        Me.AboutLabel6 = New System.Windows.Forms.Label()
        Me.AboutLabel5 = New System.Windows.Forms.Label()
        Me.AboutLabel4 = New System.Windows.Forms.Label()
        Me.AboutLabel3 = New System.Windows.Forms.Label()
        Me.AboutLabel2 = New System.Windows.Forms.Label()
        Me.AboutLabel1 = New System.Windows.Forms.Label()
        Me.buttonOK = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPagePT.SuspendLayout()
        Me.TabPageConn.SuspendLayout()
        Me.ConnGroupBoxAvalaraConfiguration.SuspendLayout()
        Me.TabPageTaxCodes.SuspendLayout()
        Me.TabPageCustomers.SuspendLayout()
        Me.TabPageAddress.SuspendLayout()
        Me.TabPageOptions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageAbout.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPagePT)
        Me.TabControl1.Controls.Add(Me.TabPageConn)
        Me.TabControl1.Controls.Add(Me.TabPageTaxCodes)
        Me.TabControl1.Controls.Add(Me.TabPageCustomers)
        Me.TabControl1.Controls.Add(Me.TabPageAddress)
        Me.TabControl1.Controls.Add(Me.TabPageOptions)
        Me.TabControl1.Controls.Add(Me.TabPageAbout)
        Me.TabControl1.Location = New System.Drawing.Point(16, 16)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(712, 388)
        Me.TabControl1.TabIndex = 0
        '
        'TabPagePT
        '
        Me.TabPagePT.BackColor = System.Drawing.Color.Transparent
        Me.TabPagePT.Controls.Add(Me.PTextboxCompanyCode)
        Me.TabPagePT.Controls.Add(Me.PTLabel3)
        Me.TabPagePT.Controls.Add(Me.PTLabelVersion)
        Me.TabPagePT.Controls.Add(Me.PTLabel4)
        Me.TabPagePT.Controls.Add(Me.PTLabelCompanyPath)
        Me.TabPagePT.Controls.Add(Me.PTLabelCompanyName)
        Me.TabPagePT.Controls.Add(Me.PTLabel2)
        Me.TabPagePT.Controls.Add(Me.PTLabel1)
        Me.TabPagePT.Controls.Add(Me.PTButtonSelectCompany)
        Me.TabPagePT.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePT.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPagePT.Name = "TabPagePT"
        Me.TabPagePT.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPagePT.Size = New System.Drawing.Size(704, 362)
        Me.TabPagePT.TabIndex = 0
        Me.TabPagePT.Text = "Sage50"
        Me.TabPagePT.UseVisualStyleBackColor = True
        '
        'PTextboxCompanyCode
        '
        Me.PTextboxCompanyCode.Location = New System.Drawing.Point(152, 170)
        Me.PTextboxCompanyCode.Margin = New System.Windows.Forms.Padding(4)
        Me.PTextboxCompanyCode.Name = "PTextboxCompanyCode"
        Me.PTextboxCompanyCode.Size = New System.Drawing.Size(131, 20)
        Me.PTextboxCompanyCode.TabIndex = 8
        '
        'PTLabel3
        '
        Me.PTLabel3.AutoSize = True
        Me.PTLabel3.Location = New System.Drawing.Point(31, 172)
        Me.PTLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabel3.Name = "PTLabel3"
        Me.PTLabel3.Size = New System.Drawing.Size(82, 13)
        Me.PTLabel3.TabIndex = 4
        Me.PTLabel3.Text = "Company Code:"
        '
        'PTLabelVersion
        '
        Me.PTLabelVersion.AutoSize = True
        Me.PTLabelVersion.Location = New System.Drawing.Point(152, 140)
        Me.PTLabelVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabelVersion.Name = "PTLabelVersion"
        Me.PTLabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.PTLabelVersion.TabIndex = 7
        Me.PTLabelVersion.Text = "Version"
        '
        'PTLabel4
        '
        Me.PTLabel4.AutoSize = True
        Me.PTLabel4.Location = New System.Drawing.Point(31, 140)
        Me.PTLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabel4.Name = "PTLabel4"
        Me.PTLabel4.Size = New System.Drawing.Size(45, 13)
        Me.PTLabel4.TabIndex = 3
        Me.PTLabel4.Text = "Version:"
        '
        'PTLabelCompanyPath
        '
        Me.PTLabelCompanyPath.AutoSize = True
        Me.PTLabelCompanyPath.Location = New System.Drawing.Point(152, 108)
        Me.PTLabelCompanyPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabelCompanyPath.Name = "PTLabelCompanyPath"
        Me.PTLabelCompanyPath.Size = New System.Drawing.Size(76, 13)
        Me.PTLabelCompanyPath.TabIndex = 6
        Me.PTLabelCompanyPath.Text = "Company Path"
        '
        'PTLabelCompanyName
        '
        Me.PTLabelCompanyName.AutoSize = True
        Me.PTLabelCompanyName.Location = New System.Drawing.Point(152, 76)
        Me.PTLabelCompanyName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabelCompanyName.Name = "PTLabelCompanyName"
        Me.PTLabelCompanyName.Size = New System.Drawing.Size(82, 13)
        Me.PTLabelCompanyName.TabIndex = 5
        Me.PTLabelCompanyName.Text = "Company Name"
        '
        'PTLabel2
        '
        Me.PTLabel2.AutoSize = True
        Me.PTLabel2.Location = New System.Drawing.Point(31, 108)
        Me.PTLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabel2.Name = "PTLabel2"
        Me.PTLabel2.Size = New System.Drawing.Size(79, 13)
        Me.PTLabel2.TabIndex = 2
        Me.PTLabel2.Text = "Company Path:"
        '
        'PTLabel1
        '
        Me.PTLabel1.AutoSize = True
        Me.PTLabel1.Location = New System.Drawing.Point(31, 76)
        Me.PTLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PTLabel1.Name = "PTLabel1"
        Me.PTLabel1.Size = New System.Drawing.Size(85, 13)
        Me.PTLabel1.TabIndex = 1
        Me.PTLabel1.Text = "Company Name:"
        '
        'PTButtonSelectCompany
        '
        Me.PTButtonSelectCompany.Location = New System.Drawing.Point(29, 28)
        Me.PTButtonSelectCompany.Margin = New System.Windows.Forms.Padding(4)
        Me.PTButtonSelectCompany.Name = "PTButtonSelectCompany"
        Me.PTButtonSelectCompany.Size = New System.Drawing.Size(161, 31)
        Me.PTButtonSelectCompany.TabIndex = 0
        Me.PTButtonSelectCompany.Text = "Select Company"
        Me.PTButtonSelectCompany.UseVisualStyleBackColor = True
        '
        'TabPageConn
        '
        Me.TabPageConn.BackColor = System.Drawing.Color.Transparent
        Me.TabPageConn.Controls.Add(Me.ConnLabelPlugInVersion)
        Me.TabPageConn.Controls.Add(Me.ConnLabel6)
        Me.TabPageConn.Controls.Add(Me.ConnLabelMachineName)
        Me.TabPageConn.Controls.Add(Me.ConnLabelAvaTaxOperations)
        Me.TabPageConn.Controls.Add(Me.ConnLabelAvaTaxServiceVersion)
        Me.TabPageConn.Controls.Add(Me.ConnLabelAvaTaxExpires)
        Me.TabPageConn.Controls.Add(Me.ConnLabelAvaTaxClient)
        Me.TabPageConn.Controls.Add(Me.ConnLabel5)
        Me.TabPageConn.Controls.Add(Me.ConnLabel4)
        Me.TabPageConn.Controls.Add(Me.ConnLabel2)
        Me.TabPageConn.Controls.Add(Me.ConnLabel3)
        Me.TabPageConn.Controls.Add(Me.ConnLabel1)
        Me.TabPageConn.Controls.Add(Me.ConnGroupBoxAvalaraConfiguration)
        Me.TabPageConn.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConn.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageConn.Name = "TabPageConn"
        Me.TabPageConn.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageConn.Size = New System.Drawing.Size(704, 362)
        Me.TabPageConn.TabIndex = 1
        Me.TabPageConn.Text = "Connection"
        Me.TabPageConn.UseVisualStyleBackColor = True
        '
        'ConnLabelPlugInVersion
        '
        Me.ConnLabelPlugInVersion.AutoSize = True
        Me.ConnLabelPlugInVersion.Location = New System.Drawing.Point(151, 321)
        Me.ConnLabelPlugInVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelPlugInVersion.Name = "ConnLabelPlugInVersion"
        Me.ConnLabelPlugInVersion.Size = New System.Drawing.Size(77, 13)
        Me.ConnLabelPlugInVersion.TabIndex = 12
        Me.ConnLabelPlugInVersion.Text = "Plug-in Version"
        '
        'ConnLabel6
        '
        Me.ConnLabel6.AutoSize = True
        Me.ConnLabel6.Location = New System.Drawing.Point(23, 321)
        Me.ConnLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel6.Name = "ConnLabel6"
        Me.ConnLabel6.Size = New System.Drawing.Size(80, 13)
        Me.ConnLabel6.TabIndex = 6
        Me.ConnLabel6.Text = "Plug-in Version:"
        '
        'ConnLabelMachineName
        '
        Me.ConnLabelMachineName.AutoSize = True
        Me.ConnLabelMachineName.Location = New System.Drawing.Point(151, 297)
        Me.ConnLabelMachineName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelMachineName.Name = "ConnLabelMachineName"
        Me.ConnLabelMachineName.Size = New System.Drawing.Size(105, 13)
        Me.ConnLabelMachineName.TabIndex = 11
        Me.ConnLabelMachineName.Text = "Local machine name"
        '
        'ConnLabelAvaTaxOperations
        '
        Me.ConnLabelAvaTaxOperations.AutoSize = True
        Me.ConnLabelAvaTaxOperations.Location = New System.Drawing.Point(151, 272)
        Me.ConnLabelAvaTaxOperations.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelAvaTaxOperations.Name = "ConnLabelAvaTaxOperations"
        Me.ConnLabelAvaTaxOperations.Size = New System.Drawing.Size(150, 13)
        Me.ConnLabelAvaTaxOperations.TabIndex = 10
        Me.ConnLabelAvaTaxOperations.Text = "AvaTax Operations Supported"
        '
        'ConnLabelAvaTaxServiceVersion
        '
        Me.ConnLabelAvaTaxServiceVersion.AutoSize = True
        Me.ConnLabelAvaTaxServiceVersion.Location = New System.Drawing.Point(151, 247)
        Me.ConnLabelAvaTaxServiceVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelAvaTaxServiceVersion.Name = "ConnLabelAvaTaxServiceVersion"
        Me.ConnLabelAvaTaxServiceVersion.Size = New System.Drawing.Size(121, 13)
        Me.ConnLabelAvaTaxServiceVersion.TabIndex = 9
        Me.ConnLabelAvaTaxServiceVersion.Text = "AvaTax Service Version"
        '
        'ConnLabelAvaTaxExpires
        '
        Me.ConnLabelAvaTaxExpires.AutoSize = True
        Me.ConnLabelAvaTaxExpires.Location = New System.Drawing.Point(151, 223)
        Me.ConnLabelAvaTaxExpires.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelAvaTaxExpires.Name = "ConnLabelAvaTaxExpires"
        Me.ConnLabelAvaTaxExpires.Size = New System.Drawing.Size(81, 13)
        Me.ConnLabelAvaTaxExpires.TabIndex = 8
        Me.ConnLabelAvaTaxExpires.Text = "AvaTax Expires"
        '
        'ConnLabelAvaTaxClient
        '
        Me.ConnLabelAvaTaxClient.AutoSize = True
        Me.ConnLabelAvaTaxClient.Location = New System.Drawing.Point(151, 198)
        Me.ConnLabelAvaTaxClient.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelAvaTaxClient.Name = "ConnLabelAvaTaxClient"
        Me.ConnLabelAvaTaxClient.Size = New System.Drawing.Size(110, 13)
        Me.ConnLabelAvaTaxClient.TabIndex = 7
        Me.ConnLabelAvaTaxClient.Text = "AvaTax Client version"
        '
        'ConnLabel5
        '
        Me.ConnLabel5.AutoSize = True
        Me.ConnLabel5.Location = New System.Drawing.Point(23, 297)
        Me.ConnLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel5.Name = "ConnLabel5"
        Me.ConnLabel5.Size = New System.Drawing.Size(51, 13)
        Me.ConnLabel5.TabIndex = 5
        Me.ConnLabel5.Text = "Machine:"
        '
        'ConnLabel4
        '
        Me.ConnLabel4.AutoSize = True
        Me.ConnLabel4.Location = New System.Drawing.Point(23, 272)
        Me.ConnLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel4.Name = "ConnLabel4"
        Me.ConnLabel4.Size = New System.Drawing.Size(61, 13)
        Me.ConnLabel4.TabIndex = 4
        Me.ConnLabel4.Text = "Operations:"
        '
        'ConnLabel2
        '
        Me.ConnLabel2.AutoSize = True
        Me.ConnLabel2.Location = New System.Drawing.Point(23, 223)
        Me.ConnLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel2.Name = "ConnLabel2"
        Me.ConnLabel2.Size = New System.Drawing.Size(44, 13)
        Me.ConnLabel2.TabIndex = 2
        Me.ConnLabel2.Text = "Expires:"
        '
        'ConnLabel3
        '
        Me.ConnLabel3.AutoSize = True
        Me.ConnLabel3.Location = New System.Drawing.Point(23, 247)
        Me.ConnLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel3.Name = "ConnLabel3"
        Me.ConnLabel3.Size = New System.Drawing.Size(86, 13)
        Me.ConnLabel3.TabIndex = 3
        Me.ConnLabel3.Text = "AvaTax Service:"
        '
        'ConnLabel1
        '
        Me.ConnLabel1.AutoSize = True
        Me.ConnLabel1.Location = New System.Drawing.Point(23, 198)
        Me.ConnLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabel1.Name = "ConnLabel1"
        Me.ConnLabel1.Size = New System.Drawing.Size(76, 13)
        Me.ConnLabel1.TabIndex = 1
        Me.ConnLabel1.Text = "AvaTax Client:"
        '
        'ConnGroupBoxAvalaraConfiguration
        '
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnTextboxPassword)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnTextboxUsername)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnLabelPassword)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnLabelUsername)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnButtonEdit)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnButtonClear)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnButtonTestConnection)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnTextboxKey)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnTextboxAccount)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnTextboxURL)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnLabelKey)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnLabelAccount)
        Me.ConnGroupBoxAvalaraConfiguration.Controls.Add(Me.ConnLabelURL)
        Me.ConnGroupBoxAvalaraConfiguration.Location = New System.Drawing.Point(16, 15)
        Me.ConnGroupBoxAvalaraConfiguration.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnGroupBoxAvalaraConfiguration.Name = "ConnGroupBoxAvalaraConfiguration"
        Me.ConnGroupBoxAvalaraConfiguration.Padding = New System.Windows.Forms.Padding(4)
        Me.ConnGroupBoxAvalaraConfiguration.Size = New System.Drawing.Size(668, 169)
        Me.ConnGroupBoxAvalaraConfiguration.TabIndex = 0
        Me.ConnGroupBoxAvalaraConfiguration.TabStop = False
        Me.ConnGroupBoxAvalaraConfiguration.Text = "Avalara Configuration"
        '
        'ConnTextboxPassword
        '
        Me.ConnTextboxPassword.Location = New System.Drawing.Point(428, 89)
        Me.ConnTextboxPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnTextboxPassword.Name = "ConnTextboxPassword"
        Me.ConnTextboxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ConnTextboxPassword.Size = New System.Drawing.Size(213, 20)
        Me.ConnTextboxPassword.TabIndex = 7
        '
        'ConnTextboxUsername
        '
        Me.ConnTextboxUsername.Location = New System.Drawing.Point(428, 55)
        Me.ConnTextboxUsername.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnTextboxUsername.Name = "ConnTextboxUsername"
        Me.ConnTextboxUsername.Size = New System.Drawing.Size(213, 20)
        Me.ConnTextboxUsername.TabIndex = 6
        '
        'ConnLabelPassword
        '
        Me.ConnLabelPassword.AutoSize = True
        Me.ConnLabelPassword.Location = New System.Drawing.Point(343, 92)
        Me.ConnLabelPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelPassword.Name = "ConnLabelPassword"
        Me.ConnLabelPassword.Size = New System.Drawing.Size(56, 13)
        Me.ConnLabelPassword.TabIndex = 10
        Me.ConnLabelPassword.Text = "Password:"
        '
        'ConnLabelUsername
        '
        Me.ConnLabelUsername.AutoSize = True
        Me.ConnLabelUsername.Location = New System.Drawing.Point(343, 62)
        Me.ConnLabelUsername.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelUsername.Name = "ConnLabelUsername"
        Me.ConnLabelUsername.Size = New System.Drawing.Size(58, 13)
        Me.ConnLabelUsername.TabIndex = 9
        Me.ConnLabelUsername.Text = "Username:"
        '
        'ConnButtonEdit
        '
        Me.ConnButtonEdit.Location = New System.Drawing.Point(279, 121)
        Me.ConnButtonEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnButtonEdit.Name = "ConnButtonEdit"
        Me.ConnButtonEdit.Size = New System.Drawing.Size(100, 28)
        Me.ConnButtonEdit.TabIndex = 9
        Me.ConnButtonEdit.Text = "Edit"
        Me.ConnButtonEdit.UseVisualStyleBackColor = True
        '
        'ConnButtonClear
        '
        Me.ConnButtonClear.Location = New System.Drawing.Point(100, 119)
        Me.ConnButtonClear.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnButtonClear.Name = "ConnButtonClear"
        Me.ConnButtonClear.Size = New System.Drawing.Size(100, 30)
        Me.ConnButtonClear.TabIndex = 8
        Me.ConnButtonClear.Text = "Clear"
        Me.ConnButtonClear.UseVisualStyleBackColor = True
        '
        'ConnButtonTestConnection
        '
        Me.ConnButtonTestConnection.Location = New System.Drawing.Point(465, 119)
        Me.ConnButtonTestConnection.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnButtonTestConnection.Name = "ConnButtonTestConnection"
        Me.ConnButtonTestConnection.Size = New System.Drawing.Size(177, 30)
        Me.ConnButtonTestConnection.TabIndex = 10
        Me.ConnButtonTestConnection.Text = "Test Connection"
        Me.ConnButtonTestConnection.UseVisualStyleBackColor = True
        '
        'ConnTextboxKey
        '
        Me.ConnTextboxKey.Location = New System.Drawing.Point(100, 89)
        Me.ConnTextboxKey.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnTextboxKey.Name = "ConnTextboxKey"
        Me.ConnTextboxKey.Size = New System.Drawing.Size(213, 20)
        Me.ConnTextboxKey.TabIndex = 5
        '
        'ConnTextboxAccount
        '
        Me.ConnTextboxAccount.Location = New System.Drawing.Point(100, 57)
        Me.ConnTextboxAccount.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnTextboxAccount.Name = "ConnTextboxAccount"
        Me.ConnTextboxAccount.Size = New System.Drawing.Size(213, 20)
        Me.ConnTextboxAccount.TabIndex = 4
        '
        'ConnTextboxURL
        '
        Me.ConnTextboxURL.Location = New System.Drawing.Point(100, 27)
        Me.ConnTextboxURL.Margin = New System.Windows.Forms.Padding(4)
        Me.ConnTextboxURL.Name = "ConnTextboxURL"
        Me.ConnTextboxURL.Size = New System.Drawing.Size(541, 20)
        Me.ConnTextboxURL.TabIndex = 3
        '
        'ConnLabelKey
        '
        Me.ConnLabelKey.AutoSize = True
        Me.ConnLabelKey.Location = New System.Drawing.Point(25, 89)
        Me.ConnLabelKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelKey.Name = "ConnLabelKey"
        Me.ConnLabelKey.Size = New System.Drawing.Size(28, 13)
        Me.ConnLabelKey.TabIndex = 2
        Me.ConnLabelKey.Text = "Key:"
        '
        'ConnLabelAccount
        '
        Me.ConnLabelAccount.AutoSize = True
        Me.ConnLabelAccount.Location = New System.Drawing.Point(25, 62)
        Me.ConnLabelAccount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelAccount.Name = "ConnLabelAccount"
        Me.ConnLabelAccount.Size = New System.Drawing.Size(50, 13)
        Me.ConnLabelAccount.TabIndex = 1
        Me.ConnLabelAccount.Text = "Account:"
        '
        'ConnLabelURL
        '
        Me.ConnLabelURL.AutoSize = True
        Me.ConnLabelURL.Location = New System.Drawing.Point(25, 31)
        Me.ConnLabelURL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ConnLabelURL.Name = "ConnLabelURL"
        Me.ConnLabelURL.Size = New System.Drawing.Size(32, 13)
        Me.ConnLabelURL.TabIndex = 0
        Me.ConnLabelURL.Text = "URL:"
        '
        'TabPageTaxCodes
        '
        Me.TabPageTaxCodes.BackColor = System.Drawing.Color.Transparent
        Me.TabPageTaxCodes.Controls.Add(Me.btnUpdateTaxCodes)
        Me.TabPageTaxCodes.Controls.Add(Me.buttonTaxCodeSynchronize)
        Me.TabPageTaxCodes.Controls.Add(Me.Label2)
        Me.TabPageTaxCodes.Controls.Add(Me.lvItemCodes)
        Me.TabPageTaxCodes.Controls.Add(Me.Label1)
        Me.TabPageTaxCodes.Controls.Add(Me.lvShipOptions)
        Me.TabPageTaxCodes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTaxCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageTaxCodes.Name = "TabPageTaxCodes"
        Me.TabPageTaxCodes.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageTaxCodes.Size = New System.Drawing.Size(704, 362)
        Me.TabPageTaxCodes.TabIndex = 2
        Me.TabPageTaxCodes.Text = "Tax Codes"
        Me.TabPageTaxCodes.UseVisualStyleBackColor = True
        '
        'btnUpdateTaxCodes
        '
        Me.btnUpdateTaxCodes.Location = New System.Drawing.Point(364, 302)
        Me.btnUpdateTaxCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUpdateTaxCodes.Name = "btnUpdateTaxCodes"
        Me.btnUpdateTaxCodes.Size = New System.Drawing.Size(148, 34)
        Me.btnUpdateTaxCodes.TabIndex = 13
        Me.btnUpdateTaxCodes.Text = "Update Tax Code List"
        Me.btnUpdateTaxCodes.UseVisualStyleBackColor = True
        '
        'buttonTaxCodeSynchronize
        '
        Me.buttonTaxCodeSynchronize.Location = New System.Drawing.Point(520, 302)
        Me.buttonTaxCodeSynchronize.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonTaxCodeSynchronize.Name = "buttonTaxCodeSynchronize"
        Me.buttonTaxCodeSynchronize.Size = New System.Drawing.Size(156, 34)
        Me.buttonTaxCodeSynchronize.TabIndex = 12
        Me.buttonTaxCodeSynchronize.Text = "Synchronize with Sage50"
        Me.buttonTaxCodeSynchronize.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(425, 270)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Click row to change code"
        '
        'lvItemCodes
        '
        Me.lvItemCodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvItemCodesItemID, Me.lvItemCodesTaxCode})
        Me.lvItemCodes.FullRowSelect = True
        Me.lvItemCodes.GridLines = True
        Me.lvItemCodes.Location = New System.Drawing.Point(364, 27)
        Me.lvItemCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.lvItemCodes.MultiSelect = False
        Me.lvItemCodes.Name = "lvItemCodes"
        Me.lvItemCodes.Size = New System.Drawing.Size(312, 235)
        Me.lvItemCodes.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvItemCodes.TabIndex = 10
        Me.lvItemCodes.UseCompatibleStateImageBehavior = False
        Me.lvItemCodes.View = System.Windows.Forms.View.Details
        '
        'lvItemCodesItemID
        '
        Me.lvItemCodesItemID.Text = "Item ID"
        Me.lvItemCodesItemID.Width = 130
        '
        'lvItemCodesTaxCode
        '
        Me.lvItemCodesTaxCode.Text = "Tax Code"
        Me.lvItemCodesTaxCode.Width = 80
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(83, 233)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Click row to change code"
        '
        'lvShipOptions
        '
        Me.lvShipOptions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvShipOptionsShipMethod, Me.lvShipOptionsFreightTaxCode})
        Me.lvShipOptions.GridLines = True
        Me.lvShipOptions.Location = New System.Drawing.Point(20, 27)
        Me.lvShipOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.lvShipOptions.Name = "lvShipOptions"
        Me.lvShipOptions.Size = New System.Drawing.Size(312, 201)
        Me.lvShipOptions.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvShipOptions.TabIndex = 8
        Me.lvShipOptions.UseCompatibleStateImageBehavior = False
        Me.lvShipOptions.View = System.Windows.Forms.View.Details
        '
        'lvShipOptionsShipMethod
        '
        Me.lvShipOptionsShipMethod.Text = "Ship Method"
        Me.lvShipOptionsShipMethod.Width = 131
        '
        'lvShipOptionsFreightTaxCode
        '
        Me.lvShipOptionsFreightTaxCode.Text = "Freight Tax Code"
        Me.lvShipOptionsFreightTaxCode.Width = 100
        '
        'TabPageCustomers
        '
        Me.TabPageCustomers.Controls.Add(Me.buttonCustomerSynchronize)
        Me.TabPageCustomers.Controls.Add(Me.Label7)
        Me.TabPageCustomers.Controls.Add(Me.lvCustomers)
        Me.TabPageCustomers.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCustomers.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageCustomers.Name = "TabPageCustomers"
        Me.TabPageCustomers.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageCustomers.Size = New System.Drawing.Size(704, 362)
        Me.TabPageCustomers.TabIndex = 7
        Me.TabPageCustomers.Text = "Entity/Use Codes"
        Me.TabPageCustomers.UseVisualStyleBackColor = True
        '
        'buttonCustomerSynchronize
        '
        Me.buttonCustomerSynchronize.Location = New System.Drawing.Point(459, 302)
        Me.buttonCustomerSynchronize.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonCustomerSynchronize.Name = "buttonCustomerSynchronize"
        Me.buttonCustomerSynchronize.Size = New System.Drawing.Size(212, 34)
        Me.buttonCustomerSynchronize.TabIndex = 13
        Me.buttonCustomerSynchronize.Text = "Synchronize with Sage50"
        Me.buttonCustomerSynchronize.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(263, 278)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Click row to change code"
        '
        'lvCustomers
        '
        Me.lvCustomers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvCustomersCustomerID, Me.lvCustomersEntityUseCode, Me.lvCustomersDescription})
        Me.lvCustomers.Location = New System.Drawing.Point(27, 18)
        Me.lvCustomers.Margin = New System.Windows.Forms.Padding(4)
        Me.lvCustomers.Name = "lvCustomers"
        Me.lvCustomers.Size = New System.Drawing.Size(643, 255)
        Me.lvCustomers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvCustomers.TabIndex = 0
        Me.lvCustomers.UseCompatibleStateImageBehavior = False
        Me.lvCustomers.View = System.Windows.Forms.View.Details
        '
        'lvCustomersCustomerID
        '
        Me.lvCustomersCustomerID.Text = "Customer ID"
        Me.lvCustomersCustomerID.Width = 130
        '
        'lvCustomersEntityUseCode
        '
        Me.lvCustomersEntityUseCode.Text = "Entity/Use Code"
        Me.lvCustomersEntityUseCode.Width = 100
        '
        'lvCustomersDescription
        '
        Me.lvCustomersDescription.Text = "Code Description"
        Me.lvCustomersDescription.Width = 231
        '
        'TabPageAddress
        '
        Me.TabPageAddress.BackColor = System.Drawing.Color.Transparent
        Me.TabPageAddress.Controls.Add(Me.AddressButtonVendor)
        Me.TabPageAddress.Controls.Add(Me.AddressButtonCustomer)
        Me.TabPageAddress.Controls.Add(Me.AddressButtonCompany)
        Me.TabPageAddress.Controls.Add(Me.AddressCheckBoxReturnAddressInUppercase)
        Me.TabPageAddress.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageAddress.Name = "TabPageAddress"
        Me.TabPageAddress.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageAddress.Size = New System.Drawing.Size(704, 362)
        Me.TabPageAddress.TabIndex = 4
        Me.TabPageAddress.Text = "Address Validation"
        Me.TabPageAddress.UseVisualStyleBackColor = True
        '
        'AddressButtonVendor
        '
        Me.AddressButtonVendor.Location = New System.Drawing.Point(40, 172)
        Me.AddressButtonVendor.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressButtonVendor.Name = "AddressButtonVendor"
        Me.AddressButtonVendor.Size = New System.Drawing.Size(267, 28)
        Me.AddressButtonVendor.TabIndex = 3
        Me.AddressButtonVendor.Text = "Vendor Address Validation"
        Me.AddressButtonVendor.UseVisualStyleBackColor = True
        '
        'AddressButtonCustomer
        '
        Me.AddressButtonCustomer.Location = New System.Drawing.Point(40, 123)
        Me.AddressButtonCustomer.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressButtonCustomer.Name = "AddressButtonCustomer"
        Me.AddressButtonCustomer.Size = New System.Drawing.Size(267, 28)
        Me.AddressButtonCustomer.TabIndex = 2
        Me.AddressButtonCustomer.Text = "Customer Address Validation"
        Me.AddressButtonCustomer.UseVisualStyleBackColor = True
        '
        'AddressButtonCompany
        '
        Me.AddressButtonCompany.Location = New System.Drawing.Point(40, 74)
        Me.AddressButtonCompany.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressButtonCompany.Name = "AddressButtonCompany"
        Me.AddressButtonCompany.Size = New System.Drawing.Size(267, 28)
        Me.AddressButtonCompany.TabIndex = 1
        Me.AddressButtonCompany.Text = "Company Address Validation"
        Me.AddressButtonCompany.UseVisualStyleBackColor = True
        '
        'AddressCheckBoxReturnAddressInUppercase
        '
        Me.AddressCheckBoxReturnAddressInUppercase.AutoSize = True
        Me.AddressCheckBoxReturnAddressInUppercase.Location = New System.Drawing.Point(40, 25)
        Me.AddressCheckBoxReturnAddressInUppercase.Margin = New System.Windows.Forms.Padding(4)
        Me.AddressCheckBoxReturnAddressInUppercase.Name = "AddressCheckBoxReturnAddressInUppercase"
        Me.AddressCheckBoxReturnAddressInUppercase.Size = New System.Drawing.Size(155, 17)
        Me.AddressCheckBoxReturnAddressInUppercase.TabIndex = 0
        Me.AddressCheckBoxReturnAddressInUppercase.Text = "Return results in uppercase"
        Me.AddressCheckBoxReturnAddressInUppercase.UseVisualStyleBackColor = True
        '
        'TabPageOptions
        '
        Me.TabPageOptions.Controls.Add(Me.cbDefaultTransactionDateRange)
        Me.TabPageOptions.Controls.Add(Me.Label10)
        Me.TabPageOptions.Controls.Add(Me.GroupBox1)
        Me.TabPageOptions.Controls.Add(Me.cbShowAutoUpdateResults)
        Me.TabPageOptions.Controls.Add(Me.lblShowAutoUpdateResults)
        Me.TabPageOptions.Controls.Add(Me.cbAutoUpdate)
        Me.TabPageOptions.Controls.Add(Me.Label8)
        Me.TabPageOptions.Controls.Add(Me.cbDisableWarningMessages)
        Me.TabPageOptions.Controls.Add(Me.Label5)
        Me.TabPageOptions.Controls.Add(Me.Label4)
        Me.TabPageOptions.Controls.Add(Me.tbRequestTimeout)
        Me.TabPageOptions.Controls.Add(Me.Label3)
        Me.TabPageOptions.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageOptions.Name = "TabPageOptions"
        Me.TabPageOptions.Size = New System.Drawing.Size(704, 362)
        Me.TabPageOptions.TabIndex = 6
        Me.TabPageOptions.Text = "Options"
        Me.TabPageOptions.UseVisualStyleBackColor = True
        '
        'cbDefaultTransactionDateRange
        '
        Me.cbDefaultTransactionDateRange.FormattingEnabled = True
        Me.cbDefaultTransactionDateRange.Items.AddRange(New Object() {"All", "Sage50 Current Month", "This Year", "Last 6 Months", "Last 3 Months", "Last 2 Months", "This Month", "Last 30 Days", "Last 2 Weeks", "Last Week", "Last 4 Days", "Last 3 Days", "Last 2 Days", "Today"})
        Me.cbDefaultTransactionDateRange.Location = New System.Drawing.Point(219, 91)
        Me.cbDefaultTransactionDateRange.Name = "cbDefaultTransactionDateRange"
        Me.cbDefaultTransactionDateRange.Size = New System.Drawing.Size(131, 21)
        Me.cbDefaultTransactionDateRange.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(49, 94)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Derfault transaction date range:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbLogSoap)
        Me.GroupBox1.Controls.Add(Me.cbLogTransactions)
        Me.GroupBox1.Controls.Add(Me.cbLogMessages)
        Me.GroupBox1.Controls.Add(Me.cbLogLevel)
        Me.GroupBox1.Controls.Add(Me.tbLogFile)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblEnableLogging)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 145)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(669, 148)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Logging"
        '
        'cbLogSoap
        '
        Me.cbLogSoap.AutoSize = True
        Me.cbLogSoap.Location = New System.Drawing.Point(57, 116)
        Me.cbLogSoap.Name = "cbLogSoap"
        Me.cbLogSoap.Size = New System.Drawing.Size(291, 17)
        Me.cbLogSoap.TabIndex = 17
        Me.cbLogSoap.Text = "Log SOAP messages to AdapterSoap.YYYY-MM-DD.log"
        Me.cbLogSoap.UseVisualStyleBackColor = True
        '
        'cbLogTransactions
        '
        Me.cbLogTransactions.AutoSize = True
        Me.cbLogTransactions.Location = New System.Drawing.Point(58, 93)
        Me.cbLogTransactions.Name = "cbLogTransactions"
        Me.cbLogTransactions.Size = New System.Drawing.Size(377, 17)
        Me.cbLogTransactions.TabIndex = 16
        Me.cbLogTransactions.Text = "Log results of each web service to AdapterTransactions.YYYY-MM-DD.log"
        Me.cbLogTransactions.UseVisualStyleBackColor = True
        '
        'cbLogMessages
        '
        Me.cbLogMessages.AutoSize = True
        Me.cbLogMessages.Location = New System.Drawing.Point(57, 72)
        Me.cbLogMessages.Name = "cbLogMessages"
        Me.cbLogMessages.Size = New System.Drawing.Size(219, 17)
        Me.cbLogMessages.TabIndex = 15
        Me.cbLogMessages.Text = "Log events to Adapter.YYYY-MM-DD.log"
        Me.cbLogMessages.UseVisualStyleBackColor = True
        '
        'cbLogLevel
        '
        Me.cbLogLevel.FormattingEnabled = True
        Me.cbLogLevel.Items.AddRange(New Object() {"NONE", "DEBUG", "INFO", "WARNING", "ERROR", "FATAL"})
        Me.cbLogLevel.Location = New System.Drawing.Point(57, 19)
        Me.cbLogLevel.Name = "cbLogLevel"
        Me.cbLogLevel.Size = New System.Drawing.Size(88, 21)
        Me.cbLogLevel.TabIndex = 14
        '
        'tbLogFile
        '
        Me.tbLogFile.Location = New System.Drawing.Point(57, 46)
        Me.tbLogFile.Name = "tbLogFile"
        Me.tbLogFile.Size = New System.Drawing.Size(597, 20)
        Me.tbLogFile.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 49)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Log File:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEnableLogging
        '
        Me.lblEnableLogging.AutoSize = True
        Me.lblEnableLogging.Location = New System.Drawing.Point(17, 22)
        Me.lblEnableLogging.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEnableLogging.Name = "lblEnableLogging"
        Me.lblEnableLogging.Size = New System.Drawing.Size(36, 13)
        Me.lblEnableLogging.TabIndex = 5
        Me.lblEnableLogging.Text = "Level:"
        Me.lblEnableLogging.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbShowAutoUpdateResults
        '
        Me.cbShowAutoUpdateResults.AutoSize = True
        Me.cbShowAutoUpdateResults.Location = New System.Drawing.Point(389, 313)
        Me.cbShowAutoUpdateResults.Margin = New System.Windows.Forms.Padding(4)
        Me.cbShowAutoUpdateResults.Name = "cbShowAutoUpdateResults"
        Me.cbShowAutoUpdateResults.Size = New System.Drawing.Size(15, 14)
        Me.cbShowAutoUpdateResults.TabIndex = 10
        Me.cbShowAutoUpdateResults.UseVisualStyleBackColor = True
        '
        'lblShowAutoUpdateResults
        '
        Me.lblShowAutoUpdateResults.AutoSize = True
        Me.lblShowAutoUpdateResults.Location = New System.Drawing.Point(252, 313)
        Me.lblShowAutoUpdateResults.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblShowAutoUpdateResults.Name = "lblShowAutoUpdateResults"
        Me.lblShowAutoUpdateResults.Size = New System.Drawing.Size(138, 13)
        Me.lblShowAutoUpdateResults.TabIndex = 9
        Me.lblShowAutoUpdateResults.Text = "Show Auto Update Results:"
        Me.lblShowAutoUpdateResults.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAutoUpdate
        '
        Me.cbAutoUpdate.AutoSize = True
        Me.cbAutoUpdate.Location = New System.Drawing.Point(219, 312)
        Me.cbAutoUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.cbAutoUpdate.Name = "cbAutoUpdate"
        Me.cbAutoUpdate.Size = New System.Drawing.Size(15, 14)
        Me.cbAutoUpdate.TabIndex = 8
        Me.cbAutoUpdate.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(141, 312)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Auto Update:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbDisableWarningMessages
        '
        Me.cbDisableWarningMessages.AutoSize = True
        Me.cbDisableWarningMessages.Location = New System.Drawing.Point(219, 65)
        Me.cbDisableWarningMessages.Margin = New System.Windows.Forms.Padding(4)
        Me.cbDisableWarningMessages.Name = "cbDisableWarningMessages"
        Me.cbDisableWarningMessages.Size = New System.Drawing.Size(15, 14)
        Me.cbDisableWarningMessages.TabIndex = 4
        Me.cbDisableWarningMessages.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(70, 65)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Disable warning messages:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(303, 36)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "seconds"
        '
        'tbRequestTimeout
        '
        Me.tbRequestTimeout.Location = New System.Drawing.Point(219, 32)
        Me.tbRequestTimeout.Margin = New System.Windows.Forms.Padding(4)
        Me.tbRequestTimeout.Name = "tbRequestTimeout"
        Me.tbRequestTimeout.Size = New System.Drawing.Size(75, 20)
        Me.tbRequestTimeout.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(74, 36)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "AvaTax Request Timeout:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPageAbout
        '
        Me.TabPageAbout.BackColor = System.Drawing.Color.Transparent
        Me.TabPageAbout.Controls.Add(Me.AboutLinkLabelHelpCenter)
        Me.TabPageAbout.Controls.Add(Me.Label9)
        Me.TabPageAbout.Controls.Add(Me.AboutLinkLabelUpdates)
        Me.TabPageAbout.Controls.Add(Me.AboutLabelComment2)
        Me.TabPageAbout.Controls.Add(Me.AboutLabelComment)
        Me.TabPageAbout.Controls.Add(Me.AboutLabelSupportTelephone)
        Me.TabPageAbout.Controls.Add(Me.AboutLinkLabelSupportInfo)
        Me.TabPageAbout.Controls.Add(Me.AboutLinkLabelTechSupport)
        Me.TabPageAbout.Controls.Add(Me.AboutLinkLabelPublisher)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel8)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel7)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel6)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel5)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel4)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel3)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel2)
        Me.TabPageAbout.Controls.Add(Me.AboutLabel1)
        Me.TabPageAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAbout.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPageAbout.Name = "TabPageAbout"
        Me.TabPageAbout.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPageAbout.Size = New System.Drawing.Size(704, 362)
        Me.TabPageAbout.TabIndex = 5
        Me.TabPageAbout.Text = "About AvaTax"
        Me.TabPageAbout.UseVisualStyleBackColor = True
        '
        'AboutLinkLabelHelpCenter
        '
        Me.AboutLinkLabelHelpCenter.AutoSize = True
        Me.AboutLinkLabelHelpCenter.Location = New System.Drawing.Point(215, 175)
        Me.AboutLinkLabelHelpCenter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLinkLabelHelpCenter.Name = "AboutLinkLabelHelpCenter"
        Me.AboutLinkLabelHelpCenter.Size = New System.Drawing.Size(184, 13)
        Me.AboutLinkLabelHelpCenter.TabIndex = 16
        Me.AboutLinkLabelHelpCenter.TabStop = True
        Me.AboutLinkLabelHelpCenter.Text = "http://help.avalara.com/?cid=LP-126"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(36, 175)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Help Center:"
        '
        'AboutLinkLabelUpdates
        '
        Me.AboutLinkLabelUpdates.AutoSize = True
        Me.AboutLinkLabelUpdates.Location = New System.Drawing.Point(215, 225)
        Me.AboutLinkLabelUpdates.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLinkLabelUpdates.Name = "AboutLinkLabelUpdates"
        Me.AboutLinkLabelUpdates.Size = New System.Drawing.Size(238, 13)
        Me.AboutLinkLabelUpdates.TabIndex = 14
        Me.AboutLinkLabelUpdates.TabStop = True
        Me.AboutLinkLabelUpdates.Text = "http://www.avalara.com/index.cfm/fa/download"
        Me.AboutLinkLabelUpdates.Visible = False
        '
        'AboutLabelComment2
        '
        Me.AboutLabelComment2.AutoSize = True
        Me.AboutLabelComment2.Location = New System.Drawing.Point(215, 293)
        Me.AboutLabelComment2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabelComment2.Name = "AboutLabelComment2"
        Me.AboutLabelComment2.Size = New System.Drawing.Size(111, 13)
        Me.AboutLabelComment2.TabIndex = 13
        Me.AboutLabelComment2.Text = "and reporting solution."
        '
        'AboutLabelComment
        '
        Me.AboutLabelComment.AutoSize = True
        Me.AboutLabelComment.Location = New System.Drawing.Point(215, 275)
        Me.AboutLabelComment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabelComment.Name = "AboutLabelComment"
        Me.AboutLabelComment.Size = New System.Drawing.Size(236, 13)
        Me.AboutLabelComment.TabIndex = 12
        Me.AboutLabelComment.Text = "The world's simplist sales and use tax calculation"
        '
        'AboutLabelSupportTelephone
        '
        Me.AboutLabelSupportTelephone.AutoSize = True
        Me.AboutLabelSupportTelephone.Location = New System.Drawing.Point(215, 200)
        Me.AboutLabelSupportTelephone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabelSupportTelephone.Name = "AboutLabelSupportTelephone"
        Me.AboutLabelSupportTelephone.Size = New System.Drawing.Size(73, 13)
        Me.AboutLabelSupportTelephone.TabIndex = 11
        Me.AboutLabelSupportTelephone.Text = "800-555-0199"
        '
        'AboutLinkLabelSupportInfo
        '
        Me.AboutLinkLabelSupportInfo.AutoSize = True
        Me.AboutLinkLabelSupportInfo.Location = New System.Drawing.Point(215, 150)
        Me.AboutLinkLabelSupportInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLinkLabelSupportInfo.Name = "AboutLinkLabelSupportInfo"
        Me.AboutLinkLabelSupportInfo.Size = New System.Drawing.Size(184, 13)
        Me.AboutLinkLabelSupportInfo.TabIndex = 10
        Me.AboutLinkLabelSupportInfo.TabStop = True
        Me.AboutLinkLabelSupportInfo.Text = "http://help.avalara.com/?cid=LP-193"
        '
        'AboutLinkLabelTechSupport
        '
        Me.AboutLinkLabelTechSupport.AutoSize = True
        Me.AboutLinkLabelTechSupport.Location = New System.Drawing.Point(215, 125)
        Me.AboutLinkLabelTechSupport.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLinkLabelTechSupport.Name = "AboutLinkLabelTechSupport"
        Me.AboutLinkLabelTechSupport.Size = New System.Drawing.Size(111, 13)
        Me.AboutLinkLabelTechSupport.TabIndex = 9
        Me.AboutLinkLabelTechSupport.TabStop = True
        Me.AboutLinkLabelTechSupport.Text = "support@helpdesk.example"
        '
        'AboutLinkLabelPublisher
        '
        Me.AboutLinkLabelPublisher.AutoSize = True
        Me.AboutLinkLabelPublisher.Location = New System.Drawing.Point(215, 100)
        Me.AboutLinkLabelPublisher.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLinkLabelPublisher.Name = "AboutLinkLabelPublisher"
        Me.AboutLinkLabelPublisher.Size = New System.Drawing.Size(67, 13)
        Me.AboutLinkLabelPublisher.TabIndex = 8
        Me.AboutLinkLabelPublisher.TabStop = True
        Me.AboutLinkLabelPublisher.Text = "Avalara, Inc."
        '
        'AboutLabel8
        '
        Me.AboutLabel8.AutoSize = True
        Me.AboutLabel8.Location = New System.Drawing.Point(37, 275)
        Me.AboutLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel8.Name = "AboutLabel8"
        Me.AboutLabel8.Size = New System.Drawing.Size(54, 13)
        Me.AboutLabel8.TabIndex = 7
        Me.AboutLabel8.Text = "Comment:"
        '
        'AboutLabel7
        '
        Me.AboutLabel7.AutoSize = True
        Me.AboutLabel7.Location = New System.Drawing.Point(37, 225)
        Me.AboutLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel7.Name = "AboutLabel7"
        Me.AboutLabel7.Size = New System.Drawing.Size(90, 13)
        Me.AboutLabel7.TabIndex = 6
        Me.AboutLabel7.Text = "Product Updates:"
        Me.AboutLabel7.Visible = False
        '
        'AboutLabel6
        '
        Me.AboutLabel6.AutoSize = True
        Me.AboutLabel6.Location = New System.Drawing.Point(36, 200)
        Me.AboutLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel6.Name = "AboutLabel6"
        Me.AboutLabel6.Size = New System.Drawing.Size(101, 13)
        Me.AboutLabel6.TabIndex = 5
        Me.AboutLabel6.Text = "Support Telephone:"
        '
        'AboutLabel5
        '
        Me.AboutLabel5.AutoSize = True
        Me.AboutLabel5.Location = New System.Drawing.Point(36, 150)
        Me.AboutLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel5.Name = "AboutLabel5"
        Me.AboutLabel5.Size = New System.Drawing.Size(102, 13)
        Me.AboutLabel5.TabIndex = 4
        Me.AboutLabel5.Text = "Support Information:"
        '
        'AboutLabel4
        '
        Me.AboutLabel4.AutoSize = True
        Me.AboutLabel4.Location = New System.Drawing.Point(36, 125)
        Me.AboutLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel4.Name = "AboutLabel4"
        Me.AboutLabel4.Size = New System.Drawing.Size(109, 13)
        Me.AboutLabel4.TabIndex = 3
        Me.AboutLabel4.Text = "For technical support:"
        '
        'AboutLabel3
        '
        Me.AboutLabel3.AutoSize = True
        Me.AboutLabel3.Location = New System.Drawing.Point(36, 100)
        Me.AboutLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel3.Name = "AboutLabel3"
        Me.AboutLabel3.Size = New System.Drawing.Size(53, 13)
        Me.AboutLabel3.TabIndex = 2
        Me.AboutLabel3.Text = "Publisher:"
        '
        'AboutLabel2
        '
        Me.AboutLabel2.AutoSize = True
        Me.AboutLabel2.Location = New System.Drawing.Point(28, 62)
        Me.AboutLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel2.Name = "AboutLabel2"
        Me.AboutLabel2.Size = New System.Drawing.Size(259, 13)
        Me.AboutLabel2.TabIndex = 1
        Me.AboutLabel2.Text = "Use the following information to get technical support."
        '
        'AboutLabel1
        '
        Me.AboutLabel1.AutoSize = True
        Me.AboutLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AboutLabel1.Location = New System.Drawing.Point(28, 18)
        Me.AboutLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AboutLabel1.Name = "AboutLabel1"
        Me.AboutLabel1.Size = New System.Drawing.Size(182, 15)
        Me.AboutLabel1.TabIndex = 0
        Me.AboutLabel1.Text = "AvaTax for Sage50 V1.6.0.0"
        '
        'buttonOK
        '
        Me.buttonOK.Location = New System.Drawing.Point(465, 411)
        Me.buttonOK.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(105, 31)
        Me.buttonOK.TabIndex = 1
        Me.buttonOK.Text = "OK"
        Me.buttonOK.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.buttonCancel.Location = New System.Drawing.Point(617, 411)
        Me.buttonCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(105, 31)
        Me.buttonCancel.TabIndex = 2
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'formConfiguration
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(744, 457)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonOK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "formConfiguration"
        Me.Text = "AvaTax Configuration"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPagePT.ResumeLayout(False)
        Me.TabPagePT.PerformLayout()
        Me.TabPageConn.ResumeLayout(False)
        Me.TabPageConn.PerformLayout()
        Me.ConnGroupBoxAvalaraConfiguration.ResumeLayout(False)
        Me.ConnGroupBoxAvalaraConfiguration.PerformLayout()
        Me.TabPageTaxCodes.ResumeLayout(False)
        Me.TabPageTaxCodes.PerformLayout()
        Me.TabPageCustomers.ResumeLayout(False)
        Me.TabPageCustomers.PerformLayout()
        Me.TabPageAddress.ResumeLayout(False)
        Me.TabPageAddress.PerformLayout()
        Me.TabPageOptions.ResumeLayout(False)
        Me.TabPageOptions.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageAbout.ResumeLayout(False)
        Me.TabPageAbout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPagePT As System.Windows.Forms.TabPage
    Friend WithEvents TabPageConn As System.Windows.Forms.TabPage
    Friend WithEvents PTButtonSelectCompany As System.Windows.Forms.Button
    Friend WithEvents PTLabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents PTLabel2 As System.Windows.Forms.Label
    Friend WithEvents PTLabel1 As System.Windows.Forms.Label
    Friend WithEvents PTLabelCompanyPath As System.Windows.Forms.Label
    Friend WithEvents buttonOK As System.Windows.Forms.Button
    Friend WithEvents buttonCancel As System.Windows.Forms.Button
    Friend WithEvents PTLabelVersion As System.Windows.Forms.Label
    Friend WithEvents PTLabel4 As System.Windows.Forms.Label
    Friend WithEvents PTextboxCompanyCode As System.Windows.Forms.TextBox
    Friend WithEvents PTLabel3 As System.Windows.Forms.Label
    Friend WithEvents ConnGroupBoxAvalaraConfiguration As System.Windows.Forms.GroupBox
    Friend WithEvents ConnTextboxAccount As System.Windows.Forms.TextBox
    Friend WithEvents ConnTextboxURL As System.Windows.Forms.TextBox
    Friend WithEvents ConnLabelKey As System.Windows.Forms.Label
    Friend WithEvents ConnLabelAccount As System.Windows.Forms.Label
    Friend WithEvents ConnLabelURL As System.Windows.Forms.Label
    Friend WithEvents ConnButtonTestConnection As System.Windows.Forms.Button
    Friend WithEvents ConnTextboxKey As System.Windows.Forms.TextBox
    Friend WithEvents ConnButtonClear As System.Windows.Forms.Button
    Friend WithEvents ConnButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ConnLabel5 As System.Windows.Forms.Label
    Friend WithEvents ConnLabel4 As System.Windows.Forms.Label
    Friend WithEvents ConnLabel2 As System.Windows.Forms.Label
    Friend WithEvents ConnLabel3 As System.Windows.Forms.Label
    Friend WithEvents ConnLabel1 As System.Windows.Forms.Label
    Friend WithEvents ConnLabelAvaTaxOperations As System.Windows.Forms.Label
    Friend WithEvents ConnLabelAvaTaxServiceVersion As System.Windows.Forms.Label
    Friend WithEvents ConnLabelAvaTaxExpires As System.Windows.Forms.Label
    Friend WithEvents ConnLabelAvaTaxClient As System.Windows.Forms.Label
    Friend WithEvents ConnLabelMachineName As System.Windows.Forms.Label
    Friend WithEvents ConnLabelPlugInVersion As System.Windows.Forms.Label
    Friend WithEvents ConnLabel6 As System.Windows.Forms.Label
    Friend WithEvents TabPageTaxCodes As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAddress As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAbout As System.Windows.Forms.TabPage
    Friend WithEvents AboutLabel1 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel2 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel7 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel6 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel5 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel4 As System.Windows.Forms.Label
    Friend WithEvents AboutLabel3 As System.Windows.Forms.Label
    Friend WithEvents AboutLinkLabelPublisher As System.Windows.Forms.LinkLabel
    Friend WithEvents AboutLabel8 As System.Windows.Forms.Label
    Friend WithEvents AboutLinkLabelTechSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents AboutLinkLabelSupportInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents AboutLinkLabelUpdates As System.Windows.Forms.LinkLabel
    Friend WithEvents AboutLabelComment2 As System.Windows.Forms.Label
    Friend WithEvents AboutLabelComment As System.Windows.Forms.Label
    Friend WithEvents AboutLabelSupportTelephone As System.Windows.Forms.Label
    Friend WithEvents AddressCheckBoxReturnAddressInUppercase As System.Windows.Forms.CheckBox
    Friend WithEvents AddressButtonVendor As System.Windows.Forms.Button
    Friend WithEvents AddressButtonCustomer As System.Windows.Forms.Button
    Friend WithEvents AddressButtonCompany As System.Windows.Forms.Button
    Friend WithEvents ConnTextboxPassword As System.Windows.Forms.TextBox
    Friend WithEvents ConnTextboxUsername As System.Windows.Forms.TextBox
    Friend WithEvents ConnLabelPassword As System.Windows.Forms.Label
    Friend WithEvents ConnLabelUsername As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvShipOptions As System.Windows.Forms.ListView
    Friend WithEvents lvShipOptionsShipMethod As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvShipOptionsFreightTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvItemCodes As System.Windows.Forms.ListView
    Friend WithEvents lvItemCodesItemID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvItemCodesTaxCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents buttonTaxCodeSynchronize As System.Windows.Forms.Button
    Friend WithEvents TabPageOptions As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbRequestTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEnableLogging As System.Windows.Forms.Label
    Friend WithEvents cbDisableWarningMessages As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPageCustomers As System.Windows.Forms.TabPage
    Friend WithEvents lvCustomers As System.Windows.Forms.ListView
    Friend WithEvents lvCustomersCustomerID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvCustomersEntityUseCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvCustomersDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents buttonCustomerSynchronize As System.Windows.Forms.Button
    Friend WithEvents btnUpdateTaxCodes As System.Windows.Forms.Button
    Friend WithEvents cbAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbShowAutoUpdateResults As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowAutoUpdateResults As System.Windows.Forms.Label
    Friend WithEvents tbLogFile As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbLogLevel As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbLogSoap As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogTransactions As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogMessages As System.Windows.Forms.CheckBox
    Friend WithEvents AboutLinkLabelHelpCenter As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbDefaultTransactionDateRange As System.Windows.Forms.ComboBox
End Class
End Namespace
