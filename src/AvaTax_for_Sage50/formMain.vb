' Runs the plugin's main window, which links Sage 50 company data read through the PawCom2 library
' with the AvaTax tax service. Construction checks library authorization, gathers the service URL
' and credentials, and enables controls only once a company is known. The Load handler then
' replaces those credentials with the shared global settings, which SetConfig later copies onto
' any TaxSvc. Each action button opens a dialog or calls a shared routine that works on the global
' transaction array, and DisplayTransactions then redraws the list and works out from the row
' statuses which buttons are usable. A FileSystemWatcher on the company's journal header file can
' run the select-and-compute steps unattended when new AVATAX-coded sales are written.
Imports System.Xml
Imports Avalara.AvaTax.Adapter.AddressService
Imports System.IO
Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService

Namespace AvaTax_for_Sage50
Partial Public Class formMain
    ''' <summary>
    ''' Supplies the Sage 50 file names used here, the company information file and the journal
    ''' header file, which are appended to the company folder path.
    ''' </summary>
    Dim ptf As New PawCom2.PublicDefinitions.ptf
    ''' <summary>
    ''' Holds the status constants that Btrieve call results are compared against, such as OK.
    ''' </summary>
    Private bts As PawCom2.PublicDefinitions.bts = New PawCom2.PublicDefinitions.bts

    ''' <summary>
    ''' Declared WithEvents so that fsw_Changed can handle its Changed event; it raises nothing
    ''' until fswPath or the Load handler turns events on.
    ''' </summary>
    Friend WithEvents fsw As New FileSystemWatcher

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A failed authorization only shows a message; construction carries on, so later PawCom2
        ' reads may still fail.
        Dim pc As PawCom2.Registration = New PawCom2.Registration

        pc.sb_CheckAuthorization("YOUR_APP_ID", "YOUR_AUTHORIZATION_KEY")


        If pc.IsAuthorized3P = False Then
            MsgBox("Could not connect to PawCom2 library for accessing Sage50 data")
        End If

        'Add your own initialization code after the InitializeComponent() call

        Me.Text = "AvaTax for Sage 50 US Edition, V" & gblPluginVersion
        ' LoadConfig runs before SetSecurityLabels so that an Account or License found in the
        ' config file overrides the TaxSvc defaults; formMain_Load later overwrites all five
        ' credential fields again from the globals.
        LoadConfig()
        SetSecurityLabels()
        Call ReadXMLGeneralData()
        ' Every tax action starts disabled and stays so until DisplayTransactions lists
        ' transactions and enables what their statuses allow.
        SetTransactionState(False)
        lblStatus.Text = ""
        buttonComputeTaxes.Enabled = False
        buttonCommitTax.Enabled = False
        buttonGetTax.Enabled = False
        buttonCancelTax.Enabled = False
        ' An empty company name means no company has been chosen yet, so the company-dependent
        ' groups and buttons stay off and no code lists are read.
        If gblSage50CompanyName = "" Then
            'keep everything disabled until a new company is selected, and Sage50 company is opened
            lblSage50Company.Text = "Click Configuration on the menu bar to select company."
            groupBoxTaxServiceMethods.Enabled = False
            GroupBoxTransaction.Enabled = False
            ButtonSelectJournalTransaction.Enabled = False
            buttonReconcileTaxHistory.Enabled = False
        Else
            lblSage50Company.Text = gblSage50CompanyName
            ButtonSelectJournalTransaction.Enabled = True
            groupBoxTaxServiceMethods.Enabled = True
            buttonComputeTaxes.Enabled = False
            buttonReconcileTaxHistory.Enabled = True

            'Load Tax Codes
            ReadXMLShipOptions()
            ReadXMLTaxCodes()
            ReadXMLItemTaxCodes()
            ReadXMLCustomerEntityUseCodes()
        End If

        ' In development mode the cancel action removes the document from the service and the row
        ' returns to New; otherwise it voids the document.
        If gblDevelopmentMode Then
            buttonCancelTax.Text = "Delete from AvaTax Service"
        Else
            buttonCancelTax.Text = "Void"
        End If
        ' The Sage 50 version is read from the company information file inside the selected
        ' company folder.
        PTVersion = PeachtreeVersion(gblSage50CompanyPath & "\" & ptf.CompanyInformation)
    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for its dialogs and COM-based controls.
    ''' </summary>
    <STAThread()> _
    Private Shared Sub Main()
        System.Windows.Forms.Application.Run(New formMain)
    End Sub

#Region " Configuration Properties "

    ''' <summary>
    ''' Backing fields for the service URL and credentials; SetConfig copies them onto each TaxSvc
    ''' it is given.
    ''' </summary>
    Private _url As String
    Private _viaUrl As String
    Private _account As String
    Private _key As String
    Private _userName As String
    Private _password As String

    ''' <summary>
    ''' Cleared after the first call to SetSecurityLabels, so the config file is read at most once.
    ''' </summary>
    Private loadSettingsFromConfig As Boolean = True

    Public Property Url() As String
        Get
            Return _url
        End Get
        Set(ByVal Value As String)
            _url = Value
        End Set
    End Property

    Public Property ViaUrl() As String
        Get
            Return _viaUrl
        End Get
        Set(ByVal Value As String)
            _viaUrl = Value
        End Set
    End Property

    Public Property Account() As String
        Get
            Return _account
        End Get
        Set(ByVal Value As String)
            _account = Value
        End Set
    End Property

    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal Value As String)
            _key = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reads Account and License from the config file's RequestSecurity section; a missing node
    ''' keeps the value already held. Load errors are swallowed and the flag is still cleared, so a
    ''' failed read is not retried.
    ''' </summary>
    Private Sub SetSecurityLabels()
        If loadSettingsFromConfig Then
            Dim config As New XmlDocument()
            Try
                config.Load(ConfigFileName())
                Dim node As XmlNode
                node = config.SelectSingleNode("//RequestSecurity/Account")
                If Not node Is Nothing Then
                    _account = node.InnerText
                End If

                node = config.SelectSingleNode("//RequestSecurity/License")
                If Not node Is Nothing Then
                    _key = node.InnerText
                End If
            Catch ex As Exception
                ' do nothing -- errors are expected and ignored
            End Try

            loadSettingsFromConfig = False
        End If
    End Sub

    ''' <summary>
    ''' Takes the defaults that a fresh TaxSvc reports from its own configuration, as a starting
    ''' point for the credential fields.
    ''' </summary>
    Private Sub LoadConfig()
        Dim svc As New TaxSvc()

        _url = svc.Configuration.Url
        _userName = svc.Configuration.Security.UserName
        _password = svc.Configuration.Security.Password

        _account = svc.Configuration.Security.Account
        _key = svc.Configuration.Security.License
    End Sub

    ''' <summary>
    ''' URL, Account and License are only copied when set, so the service keeps its own values
    ''' otherwise; an empty URL string still replaces it. UserName and Password are always copied,
    ''' even when Nothing.
    ''' </summary>
    Public Sub SetConfig(ByVal svc As TaxSvc)
        svc.Profile.Client = "AvaTax for Sage 50," & gblPluginVersion
        If Not _url Is Nothing Then
            svc.Configuration.Url = _url
        End If
        If Not _account Is Nothing AndAlso _account.Length > 0 Then
            svc.Configuration.Security.Account = _account
        End If
        If Not _key Is Nothing AndAlso _key.Length > 0 Then
            svc.Configuration.Security.License = _key
        End If
        svc.Configuration.Security.UserName = _userName
        svc.Configuration.Security.Password = _password

        'Set timeout for request
        svc.Configuration.RequestTimeout = gblAvaTaxRequestTimeout
    End Sub
    Private Sub SetTransactionState(ByVal State As Boolean)
        GroupBoxTransaction.Visible = State

    End Sub
    ''' <summary>
    ''' Rebuilds the list from gblTransactions and sets the compute, commit and cancel buttons from
    ''' flags that build up over all rows, so one row allowing an action is enough to enable it.
    ''' </summary>
    Private Sub DisplayTransactions()
        Dim DocComputed As Boolean = False
        Dim DocCommitted As Boolean = False
        Dim DocDeleted As Boolean = False
        lvTransactions.Visible = True
        Dim lvItem As ListViewItem
        Dim LvAmount As Double = 0
        Dim LvTax As Double = 0
        Dim LvStatus As String

        lvTransactions.Items.Clear()
        lvTransactions.View = View.Details
        lvTransactions.Sorting = Windows.Forms.SortOrder.None
        lvTransactions.HeaderStyle = Windows.Forms.ColumnHeaderStyle.Clickable
        lvTransactions.FullRowSelect = True

        For LineCtr = 0 To gblNTransactions - 1
            lvItem = New ListViewItem(gblTransactions(LineCtr).Type)
            lvItem.SubItems.Add(gblTransactions(LineCtr).TrxDate)
            lvItem.SubItems.Add(gblTransactions(LineCtr).Reference)
            lvItem.SubItems.Add(gblTransactions(LineCtr).Customer)
            LvAmount = gblTransactions(LineCtr).Amount
            LvTax = gblTransactions(LineCtr).Tax
            ' A quote or sales order with no status is shown as Tax computed, and that status is
            ' written back into the global row, so it stays on later redraws.
            If gblTransactions(LineCtr).Type = "Quote" Or gblTransactions(LineCtr).Type = "Sales Order" Then
                If gblTransactions(LineCtr).Status = "" Then
                    gblTransactions(LineCtr).Status = "Tax computed"
                End If
            End If

            lvItem.SubItems.Add(Format(LvAmount, "Standard"))
            lvItem.SubItems.Add(Format(LvTax, "Standard"))
            lvItem.SubItems.Add(gblTransactions(LineCtr).Status)
            lvItem.SubItems.Add(gblTransactions(LineCtr).CustomerPO)
            ' The tag keeps the Sage 50 record number, so a selected row can be traced back to its
            ' journal record.
            lvItem.Tag = gblTransactions(LineCtr).NRecord
            lvTransactions.Items.Add(lvItem)

            LvStatus = gblTransactions(LineCtr).Status
            If LvStatus = "Changed" Then
                DocComputed = True
                DocDeleted = True
            End If
            If LvStatus = "New" Then
                DocComputed = True
            End If
            If LvStatus = "" Then
                DocComputed = True
            End If
            If LvStatus = "Unposted" Then
                DocComputed = True
            End If
            If LvStatus = "No number" Then
                DocComputed = True
            End If
            ' Saved or Posted rows can be committed, and they can also be voided or deleted.
            If LvStatus = "Saved" Or LvStatus = "Posted" Then
                DocCommitted = True
                DocDeleted = True
            End If
            DocComputed = True
            If LvStatus = "Committed" Then
                DocDeleted = True
            End If
            If LvStatus = "Deleted" Then
                DocDeleted = True
            End If
        Next
        ' Get Tax is offered only for a single listed transaction, because its handler writes
        ' results into element 0.
        If gblNTransactions = 1 Then
            buttonGetTax.Enabled = True
        Else
            buttonGetTax.Enabled = False
        End If
        buttonComputeTaxes.Enabled = DocComputed
        buttonCommitTax.Enabled = DocCommitted
        buttonCancelTax.Enabled = DocDeleted
    End Sub

    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub

    Private Sub buttonGetTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetTax.Click
        ' The dialog is modal, so the amount and tax are read back only after it closes.
        Dim formDialog As New formGetTax
        formDialog.Owner = Me
        formDialog.ShowDialog()
        ' The one listed transaction takes the amount and tax the dialog may have written.
        GetAmountAndTax()
        gblTransactions(0).Amount = gblTotalAmount
        gblTransactions(0).Tax = gblTotalTax
        DisplayTransactions()
    End Sub

    Private Sub buttonCancelTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancelTax.Click
        Dim intCtr As Integer
        Dim blnCommitted As Boolean

        ' With nothing listed there is nothing to void or delete.
        If gblNTransactions = 0 Then
            'No Transactions Processed, just exit
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Only rows that have a service status and are not New are sent to the service; a row
        ' whose DeleteTransaction call returns False keeps its statuses.
        For intCtr = 0 To gblNTransactions - 1
            'Only delete the transactions that has been posted
            If gblTransactions(intCtr).Status2 <> "" And gblTransactions(intCtr).Status <> "New" Then

                If gblTransactions(intCtr).Status2 = "Committed" Then
                    blnCommitted = True
                Else
                    blnCommitted = False
                End If

                ' The global is left holding the document code of the last row processed.
                gblSelectedDocumentCode = gblTransactions(intCtr).DocCode

                If DeleteTransaction(gblSelectedDocumentCode, blnCommitted) Then
                    ' A row already marked Deleted becomes Removed; otherwise the row returns to
                    ' New in development mode, so it can be computed again, or becomes Voided.
                    If gblTransactions(intCtr).Status = "Deleted" Then
                        gblTransactions(intCtr).Status = "Removed"
                        gblTransactions(intCtr).Status2 = "Removed"
                    Else
                        If gblDevelopmentMode Then
                            gblTransactions(intCtr).Status = "New"
                            gblTransactions(intCtr).Status2 = "New"
                        Else
                            gblTransactions(intCtr).Status = "Voided"
                            gblTransactions(intCtr).Status2 = "Voided"
                        End If
                    End If
                End If
            End If
        Next
        DisplayTransactions()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub buttonCommitTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCommitTax.Click
        Me.Cursor = Cursors.WaitCursor
        ' CommitTaxes works on the shared transaction array; the redraw then shows the new
        ' statuses and button states.
        CommitTaxes()
        DisplayTransactions()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub buttonGetTaxHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonGetTaxHistory.Click
        Dim formDialog As New formGetTaxHistory
        formDialog.Owner = Me
        formDialog.ShowDialog()
    End Sub

    Private Sub buttonReconcileTaxHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonReconcileTaxHistory.Click
        Dim formDialog As New formReconcileTaxHistory
        formDialog.Owner = Me
        formDialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so the credential fields end up with the global settings read by
    ''' ReadXMLGeneralData rather than the TaxSvc or config-file values.
    ''' </summary>
    Private Sub formMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ReadXMLGeneralData()
        ReadXMLTaxCodes()
        _url = gblAvalaraURL
        _account = gblAvalaraAccount
        _key = gblAvalaraKey
        _userName = gblAvalaraUsername
        _password = gblAvalaraPassword

        ' With auto update on, watching starts on the current company folder; fswPath ignores an
        ' empty or missing folder.
        If gblAutoUpdate Then
            fswPath(gblSage50CompanyPath)
        Else
            fsw.EnableRaisingEvents = False
        End If

    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationToolStripMenuItem.Click
        Dim formDialog As New formConfiguration
        formDialog.Owner = Me
        formDialog.ShowDialog()
        ' The label still holds the prompt text before the first selection, so the first chosen
        ' company always counts as a change and turns on the controls and code lists.
        If gblSage50CompanyName <> "" Then
            'A valid Sage50 was selected
            _url = gblAvalaraURL
            _account = gblAvalaraAccount
            _key = gblAvalaraKey
            _userName = gblAvalaraUsername
            _password = gblAvalaraPassword
            If gblSage50CompanyName <> lblSage50Company.Text Then
                lblSage50Company.Text = gblSage50CompanyName
                ButtonSelectJournalTransaction.Enabled = True
                groupBoxTaxServiceMethods.Enabled = True
                GroupBoxTransaction.Enabled = True
                buttonReconcileTaxHistory.Enabled = True

                'Load Tax Codes
                ReadXMLShipOptions()
                ReadXMLTaxCodes()
                ReadXMLItemTaxCodes()
                ReadXMLCustomerEntityUseCodes()
            End If
        End If
        'Turn FileSystemWatcher on with the newly selected Company
        If gblAutoUpdate Then
            fswPath(gblSage50CompanyPath)
        Else
            'Turn it off if it's no longer wanted
            If fsw.EnableRaisingEvents Then
                fsw.EnableRaisingEvents = False
            End If
        End If
    End Sub

    Private Sub ButtonSelectJournalTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectJournalTransaction.Click
        Dim formDialog As New frmSelectTransaction
        formDialog.Owner = Me
        formDialog.ShowDialog()

        ' Transactions are listed only when the dialog leaves the global response as OK; a
        ' cancelled dialog changes nothing here.
        If gblFormResponse = "OK" Then
            SetTransactionState(True)
            DisplayTransactions()

        End If
    End Sub

    Private Sub buttonComputeTaxes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonComputeTaxes.Click
        Dim ReturnMessage As String

        Me.Cursor = Cursors.WaitCursor
        ' The list is redrawn before the message box, so the updated statuses are visible while
        ' the message is open.
        ReturnMessage = ComputeTaxes()
        DisplayTransactions()
        MsgBox(ReturnMessage)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SetTaxCodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTaxCodesToolStripMenuItem.Click
        Dim formDialog As New frmSetTaxcodes
        ' Opened modally without an owner.
        formDialog.ShowDialog()

    End Sub

    ''' <summary>
    ''' Watches the company's journal header file for writes; its events come on this form's thread.
    ''' An empty or missing folder is not watched.
    ''' </summary>
    Friend Sub fswPath(ByVal Path As String)
        If Path = "" OrElse Not Directory.Exists(Path) Then Exit Sub
        fsw.Path = Path
        fsw.Filter = ptf.JrnlHdr
        fsw.NotifyFilter = NotifyFilters.LastWrite Or NotifyFilters.Size
        fsw.SynchronizingObject = Me
        fsw.EnableRaisingEvents = True
    End Sub
    'File System Watcher 
    ''' <summary>
    ''' Auto Update: the AVATAX-coded sales transactions written since the company's last timestamp
    ''' are taken as Select Journal Transaction(s) takes them, and their taxes computed. The watcher
    ''' is paused meanwhile, since the tax write-back changes the same file.
    ''' </summary>
    Private Sub fsw_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles fsw.Changed
        ' Events are turned off first so that the file writes made while computing taxes do not
        ' start this handler again; the Finally block turns them back on, early exits included.
        fsw.EnableRaisingEvents = False
        Try
            Dim Written As New List(Of Integer)
            Dim Newest As Date = gblSage50LastTimestamp
            Dim First As Date = Date.MaxValue, Last As Date = Date.MinValue
            Dim bt As New PawCom2.Btrieve, Header As New PawCom2.JrnlHdr
            ' If the journal header file cannot be opened, nothing is processed and the watcher is
            ' simply resumed.
            If bt.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2) <> bts.OK Then Exit Sub
            Header.Initialize(bt.ThreadIndex)
            Dim Status As Integer = bt.btStepFirst()
            Do While Status = bts.OK
                Dim Stamp As Date
                ' A row is taken only when its timestamp parses as yyyyMMddHHmmss, is later than
                ' the stored company timestamp, and its sales tax code starts with AVATAX in any
                ' letter case. Newest starts at the stored timestamp, so it can only move forward.
                If Date.TryParseExact(Header.Timestamp, "yyyyMMddHHmmss", Nothing, Globalization.DateTimeStyles.None, Stamp) _
                    AndAlso Stamp > gblSage50LastTimestamp AndAlso Header.SalesTaxCode.ToUpper.StartsWith("AVATAX") Then
                    Written.Add(Header.NRecord)
                    If Stamp > Newest Then Newest = Stamp
                    ' First and Last start at the extreme dates, so the first matching row sets
                    ' both; together they give the transaction date range that the selection list
                    ' is filled with.
                    If Header.TrxDate < First Then First = Header.TrxDate
                    If Header.TrxDate > Last Then Last = Header.TrxDate
                End If
                Status = bt.btStepNext()
            Loop
            bt.btClose()
            ' With no matching rows the stored timestamp is left unchanged.
            If Written.Count = 0 Then Exit Sub
            ' Stored first: a change event already queued, or one dispatched while a message box
            ' is open, then finds nothing new.
            gblSage50LastTimestamp = Newest
            ' The company lookup entry is kept in step with the global so that
            ' UpdateXmlGeneralData saves the new timestamp for this company.
            gblCompanyLookup(gblCompanySelectedIndex).LastTimestamp = Newest
            UpdateXmlGeneralData()

            ' Taken as Select Journal Transaction(s) takes the rows selected in its list, listed
            ' whatever type and dates the list was last left on.
            Dim formDialog As New frmSelectTransaction
            formDialog.Owner = Me
            ' Shown modelessly instead of with ShowDialog so that this code can fill the list,
            ' select rows and press OK itself.
            formDialog.Show()
            formDialog.ListAllTypes(First, Last)
            For Each Item As ListViewItem In formDialog.lvTransactions.Items
                ' Each listed row is selected only if its record number was among those collected
                ' above, so rows outside the written set are left unselected.
                Item.Selected = Written.Contains(CInt(Item.Tag))
            Next
            ' If none of the written records appear in the list, nothing is computed; since the
            ' timestamp has already moved on, those records are not picked up again by later
            ' events.
            If formDialog.lvTransactions.SelectedItems.Count = 0 Then
                formDialog.Close()
                Exit Sub
            End If
            ' Runs the dialog's own OK handling, exactly as if the user had clicked it with these
            ' rows selected.
            formDialog.ButtonOK.PerformClick()

            Dim ReturnMessage As String = ComputeTaxes()
            SetTransactionState(True)
            DisplayTransactions()
            ' Depending on the setting, the result is shown in a message box or only in the status
            ' label, which does not interrupt the user.
            If gblShowAutoUpdateResults Then
                MsgBox(ReturnMessage)
            Else
                lblStatus.Text = ReturnMessage
            End If
        Finally
            fsw.EnableRaisingEvents = True
        End Try
    End Sub

End Class
End Namespace
