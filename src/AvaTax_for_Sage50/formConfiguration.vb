' Runs the plug-in's configuration dialog, where each tab edits part of a set of shared global
' settings and saves it through XmlFunctions or My.Settings. Load copies the globals into the
' controls. Edits flow back in two ways: some change handlers write at once, and UpdateCompanyData
' writes in a batch when OK is pressed or when the tab changes after a company-code or connection
' edit. The tax code and customer tabs fill their list views on first entry, and their synchronize
' buttons reconcile the global arrays against the company's Btrieve files before rewriting the
' XML. The Test Connection and Update Tax Codes buttons call the AvaTax tax and account services
' with the credentials shown on the Connection tab.
Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService
Imports System.Collections.Generic
Imports Avalara.AvaTax.Services.Proxies.Public
Imports System.Windows.Forms
Imports PawCom2.PublicDefinitions
Imports PawCom2
Imports AvaTax_for_Sage50.Util
Imports Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy
Imports System.Diagnostics

Namespace AvaTax_for_Sage50
''' <summary>
''' Apart from the Boolean flags below, state is held in gbl globals that XmlFunctions and the child
''' dialogs also read and write. Handlers on this form therefore usually update a global first and
''' then ask XmlFunctions to persist it.
''' </summary>
Public Class formConfiguration
    ''' <summary>
    ''' Cleared at the start of each connection test and set only after both Ping and IsAuthorized
    ''' pass. The Finally block reads it to decide whether to lock the connection fields again.
    ''' </summary>
    Dim isConnectionSuccess As Boolean = False
    ''' <summary>
    ''' Makes TabPageTaxCodes_Enter fill the list views only the first time the tab is entered on
    ''' this form instance. Later refreshes come from the click and synchronize handlers, which call
    ''' the fill methods directly.
    ''' </summary>
    Dim TaxCodesTabLoaded As Boolean = False
    ''' <summary>
    ''' Makes the customer list fill only the first time the tab is entered. It is never cleared
    ''' here, so a reload needs an explicit FillCustomerEntityUseCodes call.
    ''' </summary>
    Dim CustomerTabLoaded As Boolean = False
    ''' <summary>
    ''' Set by TextChanged when the timeout text is numeric, and cleared each time the Options tab
    ''' is entered. tbRequestTimeout_Leave saves only while it is True.
    ''' </summary>
    Dim RequestTimeoutChanged As Boolean = False
    ''' <summary>
    ''' Set by any connection or company-code TextChanged. TabControl1_SelectedIndexChanged then
    ''' runs UpdateCompanyData once and clears the flag.
    ''' </summary>
    Dim ConnectionChanged As Boolean = False
    ''' <summary>
    ''' Set by the logging-control handlers. The Options tab's Enter and Leave handlers write the
    ''' config file while it is True.
    ''' </summary>
    Dim ConfigFileIsStale As Boolean = False

    ''' <summary>
    ''' Starts True so that handlers raised while Load assigns control values can tell they are not
    ''' user edits. Only cbDefaultTransactionDateRange_SelectedValueChanged checks it.
    ''' </summary>
    Dim Loading As Boolean = True

    ''' <summary>
    ''' ptf supplies the file names that are joined to gblSage50CompanyPath, and bts supplies the
    ''' status value that Btrieve results are compared against in both synchronize methods.
    ''' </summary>
    Dim ptf As New PublicDefinitions.ptf
    Dim bts As New PublicDefinitions.bts

    ''' <summary>
    ''' Reads general data and ship options from XML before copying any globals, so the controls
    ''' show the stored values rather than stale ones. The connection boxes start masked and
    ''' disabled and can only be changed after Edit is pressed.
    ''' </summary>
    Private Sub Configuration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Loading = True

        TabPagePT.Select()

        XmlFunctions.ReadXMLGeneralData()
        XmlFunctions.ReadXMLShipOptions()
        PTLabelCompanyName.Text = gblSage50CompanyName
        PTLabelCompanyPath.Text = gblSage50CompanyPath
        PTLabelVersion.Text = gblSage50CompanyVersion

        PTextboxCompanyCode.Text = gblSage50CompanyCode
        ConnTextboxURL.Text = gblAvalaraURL
        ConnTextboxAccount.Text = gblAvalaraAccount
        ' Masks the key. ConnButtonEdit_Click clears the mask, and a successful test or Clear
        ' restores it.
        ConnTextboxKey.PasswordChar = "*"
        ConnTextboxUsername.Text = gblAvalaraUsername
        ConnTextboxPassword.Text = gblAvalaraPassword
        ConnTextboxPassword.PasswordChar = "*"

        ConnTextboxKey.Text = gblAvalaraKey
        ConnTextboxURL.Enabled = False
        ConnTextboxAccount.Enabled = False
        ConnTextboxKey.Enabled = False
        ConnTextboxUsername.Enabled = False
        ConnTextboxPassword.Enabled = False

        ' The service detail labels stay blank until a connection test succeeds and fills them.
        ConnLabelAvaTaxClient.Text = ""
        ConnLabelAvaTaxExpires.Text = ""
        ConnLabelAvaTaxOperations.Text = ""
        ConnLabelAvaTaxServiceVersion.Text = ""
        ConnLabelMachineName.Text = ""
        ConnLabelPlugInVersion.Text = gblPluginVersion

        'Populate global from settings file
        AddressCheckBoxReturnAddressInUppercase.Checked = My.Settings.ReturnResultsInUpperCase
        ' Assigning Text can raise SelectedValueChanged. Loading is still True here, so that
        ' handler does not save the value straight back.
        cbDefaultTransactionDateRange.Text = My.Settings.DefaultTransactionDateRange
        gblReturnAddressInUppercase = My.Settings.ReturnResultsInUpperCase

        AboutLabel1.Text = "AvatTax for Sage50 Version: " & gblPluginVersion

        ' Cleared last, so every assignment above is treated as load-time.
        Loading = False

    End Sub

    ''' <summary>
    ''' Replaces the selected company with the one chosen in the PawCom2 dialog, restores that
    ''' company's stored code from gblCompanyLookup, and then reloads the company-specific XML
    ''' lists.
    ''' </summary>
    Private Sub PTButtonSelectCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PTButtonSelectCompany.Click
        Dim SelectCompanyForm As New PawCom2.SelectCompany()
        Try
            ' If the dialog throws, the error is shown and execution continues. The labels are
            ' then still read from the form, which may leave them blank.
            SelectCompanyForm.ShowDialog()
        Catch ex As Exception
            Dim ErrorMessage As String = "Error selecting company: " & vbNewLine & ex.Message
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.Length > 0 Then
                ErrorMessage &= vbNewLine & ex.InnerException.Message
            End If
            MsgBox(ErrorMessage)
        End Try


        PTLabelCompanyName.Text = SelectCompanyForm.CompanyName
        PTLabelCompanyPath.Text = SelectCompanyForm.CompanyPath
        PTLabelVersion.Text = SelectCompanyForm.CompanyVersion
        ' With no company path, a company code cannot be entered, and UpdateCompanyData below will
        ' also not add a lookup record.
        If PTLabelCompanyPath.Text = "" Then
            PTextboxCompanyCode.Enabled = False
        Else
            PTextboxCompanyCode.Enabled = True
            XmlFunctions.UpdateXmlGeneralData()
        End If

        ' Blanked first so that an unknown path leaves an empty code. For example, if the new path
        ' matches lookup record 2, that record's CompanyCode is restored. The assignment also
        ' raises TextChanged, which sets ConnectionChanged.
        PTextboxCompanyCode.Text = ""

        If gblNumberOfCompanyLookupRecords > 0 Then
            For iii As Integer = 0 To gblNumberOfCompanyLookupRecords - 1 Step 1
                If gblCompanyLookup(iii).CompanyPath = PTLabelCompanyPath.Text Then
                    PTextboxCompanyCode.Text = gblCompanyLookup(iii).CompanyCode
                    Exit For
                End If
            Next
        End If

        ' Copies the new selection into the globals and the lookup table before the lists are
        ' reread for the company.
        UpdateCompanyData()

        ' UpdateCompanyData has already read ship options and item tax codes. Of these three
        ' calls, only the customer entity/use codes are loaded for the first time here.
        XmlFunctions.ReadXMLShipOptions()
        XmlFunctions.ReadXMLItemTaxCodes()
        XmlFunctions.ReadXMLCustomerEntityUseCodes()

    End Sub

    ''' <summary>
    ''' Saves the company and connection fields before closing. Settings written earlier by change
    ''' handlers are already on disk.
    ''' </summary>
    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        UpdateCompanyData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pushes the company and connection controls into the globals and marks the matching
    ''' gblCompanyLookup record as selected, adding a record if none matches. It then writes and
    ''' rereads the general XML data. It is called from OK, from company selection, and from tab
    ''' changes after a connection edit.
    ''' </summary>
    Private Sub UpdateCompanyData()
        'The Global varaiables are updated by the Configuration componenets as data is entered or changes
        Dim FoundCompanyCode As Boolean = False

        gblSage50CompanyName = PTLabelCompanyName.Text
        gblSage50CompanyPath = PTLabelCompanyPath.Text
        gblSage50CompanyCode = PTextboxCompanyCode.Text
        gblSage50CompanyVersion = PTLabelVersion.Text

        ' Rereads the per-company lists after the company globals above are updated.
        XmlFunctions.ReadXMLShipOptions()
        XmlFunctions.ReadXMLTaxCodes()
        XmlFunctions.ReadXMLItemTaxCodes()

        ' Matches on CompanyPath, not on name or code. Every other record is unselected, so at
        ' most one record with that path keeps Selected set, along with the code now in the text
        ' box.
        If gblNumberOfCompanyLookupRecords > 0 Then
            For iii As Integer = 0 To gblNumberOfCompanyLookupRecords - 1 Step 1
                'is this the currently selected company ?
                If gblCompanyLookup(iii).CompanyPath = PTLabelCompanyPath.Text Then
                    gblCompanyLookup(iii).Selected = True
                    gblCompanyLookup(iii).CompanyCode = PTextboxCompanyCode.Text
                    FoundCompanyCode = True
                Else
                    gblCompanyLookup(iii).Selected = False
                End If

            Next

        End If

        ' Runs only for a non-empty path that matched no record. For example, with 2 records the
        ' count becomes 3 and the array is grown to upper bound 2, so index 2 holds the new
        ' selected entry.
        If Not FoundCompanyCode And PTLabelCompanyPath.Text <> "" Then

            gblNumberOfCompanyLookupRecords = gblNumberOfCompanyLookupRecords + 1
            Dim NewRecord As Integer = gblNumberOfCompanyLookupRecords - 1
            ReDim Preserve gblCompanyLookup(NewRecord)
            gblCompanyLookup(NewRecord).CompanyCode = PTextboxCompanyCode.Text
            gblCompanyLookup(NewRecord).CompanyName = PTLabelCompanyName.Text
            gblCompanyLookup(NewRecord).CompanyPath = PTLabelCompanyPath.Text
            gblCompanyLookup(NewRecord).CompanyVersion = PTLabelVersion.Text
            gblCompanyLookup(NewRecord).Selected = True

        End If

        ' Takes the connection values from the text boxes even when they are disabled, so Load's
        ' values round-trip unchanged if they were never edited.
        gblAvalaraURL = ConnTextboxURL.Text
        gblAvalaraAccount = ConnTextboxAccount.Text
        gblAvalaraKey = ConnTextboxKey.Text

        gblAvalaraUsername = ConnTextboxUsername.Text
        gblAvalaraPassword = ConnTextboxPassword.Text

        ' Writes first, then reads back, so the globals reflect what the XML file actually holds
        ' after the update.
        XmlFunctions.UpdateXmlGeneralData()
        XmlFunctions.ReadXMLGeneralData()

    End Sub

    ''' <summary>
    ''' Closes without calling UpdateCompanyData. Values already saved by change handlers or by
    ''' earlier tab switches are kept.
    ''' </summary>
    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Blanks the credentials but leaves the URL text in place. All five boxes are locked again, so
    ''' Edit is needed before new values can be typed.
    ''' </summary>
    Private Sub ConnButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnButtonClear.Click
        ConnTextboxAccount.Text = ""
        ConnTextboxKey.Text = ""
        ConnTextboxKey.PasswordChar = "*"
        ConnTextboxUsername.Text = ""
        ConnTextboxPassword.Text = ""
        ConnTextboxPassword.PasswordChar = "*"
        ConnTextboxURL.Enabled = False
        ConnTextboxAccount.Enabled = False
        ConnTextboxKey.Enabled = False
        ConnTextboxUsername.Enabled = False
        ConnTextboxPassword.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlocks the connection fields and shows the key and password in plain text while they are
    ''' edited.
    ''' </summary>
    Private Sub ConnButtonEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnButtonEdit.Click
        ConnTextboxURL.Enabled = True
        ConnTextboxAccount.Enabled = True
        ConnTextboxKey.PasswordChar = ""
        ConnTextboxKey.Enabled = True
        ConnTextboxUsername.Enabled = True
        ConnTextboxPassword.Enabled = True
        ConnTextboxPassword.PasswordChar = ""
    End Sub

    ''' <summary>
    ''' Tests the entered credentials by pinging the tax service and checking authorization for the
    ''' listed operations. On success it shows service details and locks the fields again.
    ''' </summary>
    Private Sub ConnButtonTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnButtonTestConnection.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            isConnectionSuccess = False

            Dim client As New TaxSvc()

            ' Configures the client from the text boxes, not from the globals, so unsaved edits
            ' are what gets tested.
            SetConfig(client)

            ' Any ResultCode at or above Error stops the test, and only the first message's
            ' summary is shown.
            Dim pingResult As Avalara.AvaTax.Adapter.PingResult = client.Ping("")
            If pingResult.ResultCode >= Avalara.AvaTax.Adapter.SeverityLevel.Error Then
                MessageBox.Show(pingResult.Messages(0).Summary, "Settings Result", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Exit Sub inside Try still runs Finally. The cursor is restored, and because
                ' isConnectionSuccess is False the fields stay editable.
                Exit Sub
            End If

            ' Passes the operations as one comma-separated string. Its result supplies the Expires
            ' and Operations labels below.
            Dim isAuthorized As Avalara.AvaTax.Adapter.IsAuthorizedResult = client.IsAuthorized("GetTax, PostTax, CommitTax, CancelTax, AdjustTax, GetTaxHistory, ReconcileTaxHistory")
            If isAuthorized.ResultCode >= Avalara.AvaTax.Adapter.SeverityLevel.Error Then
                MessageBox.Show(isAuthorized.Messages(0).Summary, "Settings Result", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Set before the labels are filled. If a label assignment throws, Catch clears the
            ' flag again so the fields stay unlocked.
            isConnectionSuccess = True
            ConnLabelAvaTaxExpires.Text = isAuthorized.Expires.ToString
            ConnLabelAvaTaxOperations.Text = isAuthorized.Operations
            ConnLabelAvaTaxClient.Text = client.Profile.Adapter
            ConnLabelAvaTaxServiceVersion.Text = pingResult.Version
            ConnLabelMachineName.Text = client.Profile.Machine
        Catch ex As Exception
            isConnectionSuccess = False
            ShowError(ex)
        Finally
            ' Relocks and re-masks the fields only after a full success, so a failed test leaves
            ' them open for correction.
            If isConnectionSuccess Then
                ConnTextboxURL.Enabled = False
                ConnTextboxAccount.Enabled = False
                ConnTextboxKey.PasswordChar = "*"
                ConnTextboxKey.Enabled = False
                ConnTextboxUsername.Enabled = False
                ConnTextboxPassword.Enabled = False
                ConnTextboxPassword.PasswordChar = "*"
            End If

            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each address button opens its dialog modally with this form as owner, so control returns
    ''' here only after the dialog closes.
    ''' </summary>
    Private Sub AddressButtonCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressButtonCompany.Click
        Dim NewForm As New frmPTCompanyAddress()
        NewForm.Owner = Me
        NewForm.ShowDialog()
    End Sub

    Private Sub AddressButtonCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressButtonCustomer.Click
        Dim NewForm As New frmPTCustomerAddress()
        NewForm.Owner = Me
        NewForm.ShowDialog()
    End Sub

    Private Sub AddressButtonVendor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressButtonVendor.Click
        Dim NewForm As New frmPTVendorAddress()
        NewForm.Owner = Me
        NewForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each About link marks itself visited and opens its target through the shell's default
    ''' handler via Process.Start. Any failure is shown in a message box.
    ''' </summary>
    Private Sub AboutLinkLabelPublisher_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles AboutLinkLabelPublisher.LinkClicked
        AboutLinkLabelPublisher.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("http://www.Avalara.com")

        Catch ex As Exception
            MsgBox("Link label error:" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub AboutLinkLabelTechSupport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles AboutLinkLabelTechSupport.LinkClicked
        AboutLinkLabelTechSupport.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("mailto:support@helpdesk.example")

        Catch ex As Exception
            MsgBox("Link label error:" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub AboutLinkLabelSupportInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles AboutLinkLabelSupportInfo.LinkClicked
        AboutLinkLabelSupportInfo.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("http://help.avalara.com/?cid=LP-193")

        Catch ex As Exception
            MsgBox("Link label error:" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub AboutLinkLabelUpdates_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles AboutLinkLabelUpdates.LinkClicked
        AboutLinkLabelUpdates.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("http://www.Avalara.com/index.cfm/fa/download")

        Catch ex As Exception
            MsgBox("Link label error:" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public so that other code can configure a TaxSvc from this form's fields. A field overrides
    ''' the client's configuration only when it is non-empty, so a blank field leaves the existing
    ''' value in place. The URL is copied even when it is empty.
    ''' </summary>
    Public Sub SetConfig(ByVal svc As TaxSvc)
        ' The client string combines a fixed name with gblPluginVersion, separated by a comma.
        svc.Profile.Client = "AvaTax for Sage 50," + gblPluginVersion

        If Not ConnTextboxURL Is Nothing Then
            svc.Configuration.Url = ConnTextboxURL.Text
        End If

        If Not ConnTextboxAccount Is Nothing AndAlso ConnTextboxAccount.Text.Length > 0 Then
            svc.Configuration.Security.Account = ConnTextboxAccount.Text
        End If

        If Not ConnTextboxKey Is Nothing AndAlso ConnTextboxKey.Text.Length > 0 Then
            svc.Configuration.Security.License = ConnTextboxKey.Text
        End If

        If Not ConnTextboxUsername Is Nothing AndAlso ConnTextboxUsername.Text.Length > 0 Then
            svc.Configuration.Security.UserName = ConnTextboxUsername.Text
        End If

        If Not ConnTextboxPassword Is Nothing AndAlso ConnTextboxPassword.Text.Length > 0 Then
            svc.Configuration.Security.Password = ConnTextboxPassword.Text
        End If

    End Sub

    ''' <summary>
    ''' Updates the global and My.Settings together. Save is not called here, so persisting the
    ''' setting is left to other code.
    ''' </summary>
    Private Sub AddressCheckBoxReturnAddressInUppercase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressCheckBoxReturnAddressInUppercase.CheckedChanged
        gblReturnAddressInUppercase = AddressCheckBoxReturnAddressInUppercase.Checked
        My.Settings.ReturnResultsInUpperCase = AddressCheckBoxReturnAddressInUppercase.Checked
    End Sub
    ''' <summary>
    ''' Fills both list views on first entry and then repaints so the filled lists appear at once.
    ''' </summary>
    Private Sub TabPageTaxCodes_Enter(sender As Object, e As EventArgs) Handles TabPageTaxCodes.Enter
        If TaxCodesTabLoaded = False Then
            FillShipOptions()
            FillItemCodes()
            TaxCodesTabLoaded = True
            Me.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds lvShipOptions from the first ten gblShipOptions slots, skipping slots whose
    ''' ShipMethod is blank.
    ''' </summary>
    Private Sub FillShipOptions()
        Dim ShipMethod As String = ""

        GetShipMethods()

        With lvShipOptions

            .Visible = True
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            ' The range is fixed at slots 0 to 9 rather than the array length. Each slot has its
            ' own Try, so an error in one slot reports that index and the loop carries on.
            For iii As Int16 = 0 To 9

                Try

                    ShipMethod = gblShipOptions(iii).ShipMethod
                    If ShipMethod <> "" Then
                        Dim LVI As New ListViewItem(ShipMethod)
                        LVI.SubItems.Add(gblShipOptions(iii).TaxCode)
                        ' The slot index is stored in Tag so the click handler can map a row back
                        ' to its gblShipOptions entry.
                        LVI.Tag = iii
                        .Items.Add(LVI)
                    End If


                Catch ex As Exception
                    MsgBox("Error filling Ship Options at line " & iii & ":" & vbNewLine & ex.Message)
                End Try


            Next iii

        End With

    End Sub

    ''' <summary>
    ''' Passes the clicked row's slot index to frmShipOption through gblSelectedShipOption, then
    ''' rebuilds the list so the edits made in the dialog appear.
    ''' </summary>
    Private Sub lvShipOptions_Click(sender As Object, e As EventArgs) Handles lvShipOptions.Click
        gblSelectedShipOption = lvShipOptions.SelectedItems(0).Tag.ToString

        frmShipOption.ShowDialog()

        FillShipOptions()

    End Sub

    ''' <summary>
    ''' Rebuilds lvItemCodes in array order and then switches to ascending sort. Display positions
    ''' therefore differ from array indexes, which is why lvItemCodes_Click looks rows up by their
    ''' text.
    ''' </summary>
    Friend Sub FillItemCodes()

        With lvItemCodes

            .Visible = True
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True
            ' With a count of 0 the loop does not run and the list is left empty.
            For iii As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1 Step 1


                Dim LVI As New ListViewItem(gblItemTaxCodes(iii).ItemID)
                LVI.SubItems.Add(gblItemTaxCodes(iii).TaxCode)
                LVI.Tag = iii
                .Items.Add(LVI)

            Next iii

            ' Sorting is set only after all rows are added, so the insert loop runs unsorted and
            ' the sort happens once at the end.
            .Sorting = SortOrder.Ascending

        End With

    End Sub


    ''' <summary>
    ''' Fills ID, entity/use code and description columns from gblCustomers. On the first error it
    ''' reports and returns, which leaves the remaining rows out and the list unsorted.
    ''' </summary>
    Friend Sub FillCustomerEntityUseCodes()
        With lvCustomers

            .Visible = True
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True

            For iii As Integer = 0 To gblNumberOfCustomerRecords - 1 Step 1

                Try
                    Dim LVI As New ListViewItem(gblCustomers(iii).CustomerID)
                    LVI.SubItems.Add(gblCustomers(iii).EntityUseCode)
                    LVI.SubItems.Add(gblCustomers(iii).CodeDescription)
                    LVI.Tag = iii
                    .Items.Add(LVI)
                Catch ex As Exception
                    MsgBox("Error filling Customer Entity/Use Code list:" & vbNewLine & ex.Message)
                    Exit Sub

                End Try


            Next iii

            .Sorting = SortOrder.Ascending

        End With

    End Sub


    ''' <summary>
    ''' Converts the clicked display row into an array index. Because of sorting, the row's ItemID
    ''' text is searched for in gblItemTaxCodes, and the first match becomes gblSelectedItemTaxCode
    ''' for frmItemTaxCode.
    ''' </summary>
    Private Sub lvItemCodes_Click(sender As Object, e As EventArgs) Handles lvItemCodes.Click

        Dim SelectedIndex As Integer

        Dim selectedItemCode As String

        Try
            ' This is the display position in the sorted list, not an array index.
            SelectedIndex = lvItemCodes.SelectedIndices.Item(0)
            gblSelectedItemTaxCode = SelectedIndex.ToString

        Catch
            ' With no selection, row 0 of the list is used.
            gblSelectedItemTaxCode = 0
        End Try

        selectedItemCode = lvItemCodes.Items.Item(gblSelectedItemTaxCode).Text

        'Let's find the item in the item array based on itemcode

        For iii As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
            ' Duplicate ItemIDs resolve to the first array entry. After the dialog closes, the
            ' list is rebuilt and the method returns.
            If selectedItemCode = gblItemTaxCodes(iii).ItemID Then
                gblSelectedItemTaxCode = iii
                frmItemTaxCode.ShowDialog()

                FillItemCodes()
                Exit Sub
            End If
        Next iii

        MsgBox("Could not find item " + selectedItemCode)

    End Sub

    ''' <summary>
    ''' Reconciles gblItemTaxCodes with the line item Btrieve file in two passes. The first keeps
    ''' only entries whose ItemID still exists; the second appends every file item not yet listed
    ''' with an empty TaxCode. The result is then written to XML and the list is refreshed.
    ''' </summary>
    Private Sub buttonTaxCodeSynchronize_Click(sender As Object, e As EventArgs) Handles buttonTaxCodeSynchronize.Click
        Dim bt As New Btrieve
        Dim LineItems As New PawCom2.LineItems
        Dim status As Int32
        Dim ItemID As String = ""
        Dim ItemTaxCodeIncrement As Integer
        Dim TopSearchPoint As Integer
        Dim GoOn As Boolean
        Dim ItemFound As Boolean


        'See if the LineItem file exists

        status = bt.btOpen(gblSage50CompanyPath & "\" & ptf.LineItem, -2)
        ' If the file fails to open, the method returns before the cursor changes, leaving the
        ' array untouched.
        If status <> bts.OK Then
            MsgBox("Could not open LineItem.Dat.  Status = " & status)
            bt = Nothing
            Exit Sub
        End If

        ' Initialize receives the open file's ThreadIndex. After each positioning call below, the
        ' current record's item ID is read from LineItems.ItemID.
        LineItems.Initialize(bt.ThreadIndex)

        Me.Cursor = Cursors.WaitCursor

        ItemTaxCodeIncrement = 0
        TopSearchPoint = 0
        ' An empty array skips the compaction loop entirely.
        GoOn = (gblNumberOfItemTaxCodeRecords = 0)

        ' Compacts the array in place: ItemTaxCodeIncrement reads and TopSearchPoint is the next
        ' slot to keep. For example, with entries A, B, C where B is gone, A stays in slot 0, B is
        ' skipped, and C moves into slot 1. The final count is then 2.
        Do Until GoOn

            Try
                ItemID = gblItemTaxCodes(ItemTaxCodeIncrement).ItemID

                ' An entry with no ItemID is copied down without a lookup. status keeps the value
                ' from the previous lookup, and that value decides whether the slot advances.
                If ItemID Is Nothing Then
                    gblItemTaxCodes(TopSearchPoint) = gblItemTaxCodes(ItemTaxCodeIncrement)
                Else
                    ' The key is the ItemID followed by a null character, and the length includes
                    ' that terminator.
                    bt.SetKeyString(ItemID & Chr(0), ItemID.Length + 1, 0)
                    status = bt.btGetEqual(0, 0)
                    ' No copy is needed while nothing has been dropped, because the read and write
                    ' slots are still the same.
                    If ItemTaxCodeIncrement <> TopSearchPoint Then
                        If status = bts.OK Then
                            gblItemTaxCodes(TopSearchPoint) = gblItemTaxCodes(ItemTaxCodeIncrement)
                        End If
                    End If
                End If

                ItemTaxCodeIncrement = ItemTaxCodeIncrement + 1
                If ItemTaxCodeIncrement = gblNumberOfItemTaxCodeRecords Then
                    GoOn = True
                End If
                If status = bts.OK And Not GoOn Then
                    TopSearchPoint = TopSearchPoint + 1
                End If

            Catch ex As Exception
                ' Any exception stops compaction. The count below is then computed from however
                ' far the loop got.
                Exit Do
            End Try

        Loop

        ' TopSearchPoint is not advanced for the last entry because GoOn is already True by then,
        ' so one is added here to get the count when the last lookup matched.
        If status = bts.OK And ItemTaxCodeIncrement > 0 Then
            gblNumberOfItemTaxCodeRecords = TopSearchPoint + 1
        Else
            gblNumberOfItemTaxCodeRecords = TopSearchPoint
        End If

        'now from the top of the Sage50 line item file push active items into the Avalara item tax code variable
        status = bt.btGetFirst(0, 0)
        ItemFound = False
        ' Walks the whole file from its first record until a get returns a status other than OK.
        Do While status = bts.OK
            ItemFound = False
            ' This is a linear search over the kept entries, so the cost grows with file size
            ' times array size.
            For ItemTaxCodeIncrement = 0 To gblNumberOfItemTaxCodeRecords - 1
                If gblItemTaxCodes(ItemTaxCodeIncrement).ItemID = LineItems.ItemID Then
                    ItemFound = True
                    Exit For
                End If
            Next

            If Not ItemFound Then
                gblNumberOfItemTaxCodeRecords = gblNumberOfItemTaxCodeRecords + 1
                ItemTaxCodeIncrement = gblNumberOfItemTaxCodeRecords - 1
                ' Grows the array by one. For example, with 5 kept entries the new item lands at
                ' index 5 with an empty TaxCode.
                ReDim Preserve gblItemTaxCodes(ItemTaxCodeIncrement)
                gblItemTaxCodes(ItemTaxCodeIncrement).ItemID = LineItems.ItemID
                gblItemTaxCodes(ItemTaxCodeIncrement).TaxCode = ""
            End If

            status = bt.btGetNext(0, 0)

        Loop


        bt.btClose()
        bt = Nothing
        LineItems = Nothing

        ' Writes the reconciled array to XML before refreshing the view, so the list matches what
        ' was saved.
        XmlFunctions.UpdateXmlItemTaxCodes()
        FillItemCodes()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TabPageOptions_Enter(sender As Object, e As EventArgs) Handles TabPageOptions.Enter
        ' Mono raises Enter again, without Leave, when focus leaves the Logging group for the tab:
        ' a pending edit is written first so the re-read below keeps it.
        If ConfigFileIsStale Then XmlFunctions.UpdateXMLAvalaraConfigFile()
        ' Rereads the config file so the controls show what is on disk. Each control assignment
        ' below may raise its change handler.
        XmlFunctions.ReadXMLAvalaraConfigFile()
        tbRequestTimeout.Text = gblAvaTaxRequestTimeout.ToString

        ' Cleared after Text is assigned, because that assignment can raise TextChanged and set
        ' the flag.
        RequestTimeoutChanged = False

        ' This box saves only from its Click handler, so setting Checked here does not write
        ' anything.
        cbDisableWarningMessages.Checked = gblDisableWarningMessages
        ' If the value changes, CheckedChanged runs: it toggles the dependent controls' visibility
        ' and writes general data.
        cbAutoUpdate.Checked = gblAutoUpdate
        cbShowAutoUpdateResults.Checked = gblShowAutoUpdateResults

        cbLogLevel.SelectedItem = gblLogLevel

        ' This assignment and the logging assignments around it can raise handlers that set
        ' ConfigFileIsStale, which makes the next Leave write the file back.
        tbLogFile.Text = gblLogFile
        cbLogMessages.Checked = gblLogMessages
        cbLogTransactions.Checked = gblLogTransactions
        cbLogSoap.Checked = gblLogSoap

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Turns an empty box into "0" and saves the timeout only for a non-negative integer typed
    ''' since the tab was entered. Leave runs before Validating, so IsTextInteger then sees "0"
    ''' rather than empty text.
    ''' </summary>
    Private Sub tbRequestTimeout_Leave(sender As Object, e As EventArgs) Handles tbRequestTimeout.Leave
        If tbRequestTimeout.Text.Length = 0 Then
            tbRequestTimeout.Text = "0"
        End If

        Dim NewTimeout As Integer
        If RequestTimeoutChanged AndAlso Integer.TryParse(tbRequestTimeout.Text, NewTimeout) AndAlso NewTimeout >= 0 Then
            ' Saved only when TextChanged saw a numeric value since the tab was entered and the
            ' text is a non-negative integer.
            gblAvaTaxRequestTimeout = tbRequestTimeout.Text
            XmlFunctions.UpdateXmlGeneralData()

        End If
    End Sub

    Private Sub tbRequestTimeout_TextChanged(sender As Object, e As EventArgs) Handles tbRequestTimeout.TextChanged

        ' IsNumeric accepts more than integers. For example, "1.5" sets RequestTimeoutChanged, but
        ' TryParse in the Leave handler rejects it, so it is not saved.
        If Not IsNumeric(tbRequestTimeout.Text) Then
            If tbRequestTimeout.Text.Length > 0 Then
                MsgBox("Request timeout must be a number")
            End If
        Else
            RequestTimeoutChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Saves immediately on each click.
    ''' </summary>
    Private Sub cbDisableWarningMessages_Click(sender As Object, e As EventArgs) Handles cbDisableWarningMessages.Click
        gblDisableWarningMessages = cbDisableWarningMessages.Checked

        XmlFunctions.UpdateXmlGeneralData()

    End Sub


    ''' <summary>
    ''' Fills the customer list once per form instance and repaints.
    ''' </summary>
    Private Sub TabPageCustomers_Enter(sender As Object, e As EventArgs) Handles TabPageCustomers.Enter
        If CustomerTabLoaded = False Then
            FillCustomerEntityUseCodes()
            CustomerTabLoaded = True
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Does the same two-pass reconciliation as the item sync, against the customer Btrieve file.
    ''' Kept customers are compacted down, missing ones are appended with empty codes, and the
    ''' result is written to XML before the list is refreshed.
    ''' </summary>
    Private Sub buttonCustomerSynchronize_Click(sender As Object, e As EventArgs) Handles buttonCustomerSynchronize.Click
        Dim bt As New Btrieve
        Dim Customers As New PawCom2.Customers
        Dim status As Int32
        Dim CustomerID As String = ""
        Dim CustomerIncrement As Integer
        Dim TopSearchPoint As Integer
        Dim GoOn As Boolean
        Dim CustomerFound As Boolean

        'See if the customer file exists

        status = bt.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
        ' If the file fails to open, the method returns before the cursor changes, leaving the
        ' customer array untouched.
        If status <> bts.OK Then
            MsgBox("Could not open Customer.Dat.  Status = " & status)
            bt = Nothing
            Exit Sub
        End If

        ' Customers.CustomerID is read after each get in the second pass.
        Customers.Initialize(bt.ThreadIndex)

        Me.Cursor = Cursors.WaitCursor

        'Now To make sure that the Avalara Customer Array does not have deleted customers in it, we will
        'run through the Avalara customer array and see if all of the Avalara customers are still in the
        'Sage50 customer array
        CustomerIncrement = 0
        TopSearchPoint = 0
        ' A zero count skips the compaction loop.
        GoOn = (gblNumberOfCustomerRecords = 0)

        ' Unlike the item sync, this loop has no Try, so an exception leaves the method with the
        ' file open and the wait cursor showing.
        Do Until GoOn

            CustomerID = gblCustomers(CustomerIncrement).CustomerID

            If CustomerID Is Nothing Then
                gblCustomers(TopSearchPoint) = gblCustomers(CustomerIncrement)
            Else
                ' The key is the CustomerID plus a null terminator, and the length counts the
                ' terminator.
                bt.SetKeyString(CustomerID & Chr(0), CustomerID.Length + 1, 0)
                status = bt.btGetEqual(0, 0)
                ' While no entry has been dropped, the read and write indexes are equal and no
                ' copy is made.
                If CustomerIncrement <> TopSearchPoint Then
                    If status = bts.OK Then
                        gblCustomers(TopSearchPoint) = gblCustomers(CustomerIncrement)
                    End If
                End If
            End If

            CustomerIncrement = CustomerIncrement + 1
            If CustomerIncrement = gblNumberOfCustomerRecords Then
                GoOn = True
            End If
            If status = bts.OK And Not GoOn Then
                TopSearchPoint = TopSearchPoint + 1
            End If

        Loop

        ' As in the item sync, the last kept entry is not counted by the loop, hence the +1 when
        ' the last lookup matched.
        If status = bts.OK And CustomerIncrement > 0 Then
            gblNumberOfCustomerRecords = TopSearchPoint + 1
        Else
            gblNumberOfCustomerRecords = TopSearchPoint
        End If

        'now from the top of the Sage50 customer file push active customers into the Avalare Customers variable
        status = bt.btGetFirst(0, 0)
        CustomerFound = False
        ' Each record in the customer file is checked against the kept entries and appended if it
        ' is absent.
        Do While status = bts.OK
            CustomerFound = False
            For CustomerIncrement = 0 To gblNumberOfCustomerRecords - 1
                If gblCustomers(CustomerIncrement).CustomerID = Customers.CustomerID Then
                    CustomerFound = True
                    Exit For
                End If
            Next

            If Not CustomerFound Then
                gblNumberOfCustomerRecords = gblNumberOfCustomerRecords + 1
                CustomerIncrement = gblNumberOfCustomerRecords - 1
                ' The array grows by one slot per new customer, and both codes start empty.
                ReDim Preserve gblCustomers(CustomerIncrement)
                gblCustomers(CustomerIncrement).CustomerID = Customers.CustomerID
                gblCustomers(CustomerIncrement).EntityUseCode = ""
                gblCustomers(CustomerIncrement).CodeDescription = ""
            End If

            status = bt.btGetNext(0, 0)

        Loop


        bt.btClose()
        bt = Nothing
        Customers = Nothing

        ' Saves before refreshing so the view and the XML file agree.
        XmlFunctions.UpdateXmlCustomerEntityUseCodes()
        FillCustomerEntityUseCodes()

        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Maps the clicked display row to a gblCustomers index by CustomerID, opens
    ''' frmCustomerEntityUseCode for that index, and then refreshes the list.
    ''' </summary>
    Private Sub lvCustomers_Click(sender As Object, e As EventArgs) Handles lvCustomers.Click
        Dim SelectedIndex As Integer

        Dim selectedCustomer As String

        ' Reads the first selected display index. The sorted order means it is not the array
        ' position.
        SelectedIndex = lvCustomers.SelectedIndices.Item(0)
        gblSelectedCustomer = SelectedIndex.ToString

        selectedCustomer = lvCustomers.Items.Item(gblSelectedCustomer).Text

        'Let's find the item in the item array based on itemcode

        For iii As Integer = 0 To gblNumberOfCustomerRecords - 1
            ' The first matching CustomerID wins. gblSelectedCustomer is then overwritten with the
            ' array index that the dialog uses.
            If selectedCustomer = gblCustomers(iii).CustomerID Then
                gblSelectedCustomer = iii
                frmCustomerEntityUseCode.ShowDialog()

                FillCustomerEntityUseCodes()
                Exit Sub
            End If
        Next iii

        MsgBox("Could not find customer" + selectedCustomer)

    End Sub

    ''' <summary>
    ''' The connection edit handlers only set the flag. Saving is deferred to the next tab change or
    ''' to OK.
    ''' </summary>
    Private Sub ConnTextboxURL_TextChanged(sender As Object, e As EventArgs) Handles ConnTextboxURL.TextChanged
        ConnectionChanged = True
    End Sub

    Private Sub ConnTextboxAccount_TextChanged(sender As Object, e As EventArgs) Handles ConnTextboxAccount.TextChanged
        ConnectionChanged = True
    End Sub

    Private Sub ConnTextboxKey_TextChanged(sender As Object, e As EventArgs) Handles ConnTextboxKey.TextChanged
        ConnectionChanged = True
    End Sub

    Private Sub ConnTextboxUsername_TextChanged(sender As Object, e As EventArgs) Handles ConnTextboxUsername.TextChanged
        ConnectionChanged = True
    End Sub

    Private Sub ConnTextboxPassword_TextChanged(sender As Object, e As EventArgs) Handles ConnTextboxPassword.TextChanged
        ConnectionChanged = True
    End Sub

    ''' <summary>
    ''' Saves pending company or connection edits whenever the user switches tabs, then clears the
    ''' flag so unchanged switches do nothing.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If ConnectionChanged Then
            UpdateCompanyData()
            ConnectionChanged = False
        End If
    End Sub

    ''' <summary>
    ''' A company-code edit is saved the same way as a connection edit.
    ''' </summary>
    Private Sub PTextboxCompanyCode_TextChanged(sender As Object, e As EventArgs) Handles PTextboxCompanyCode.TextChanged
        ConnectionChanged = True
    End Sub


    ''' <summary>
    ''' Replaces gblAvaTaxTaxCodes with the active tax codes fetched from the account service. It
    ''' authenticates with the stored URL, username and password, checks authorization, and confirms
    ''' that gblSage50CompanyCode exists. It then saves the codes to XML and refreshes both tax code
    ''' lists.
    ''' </summary>
    Private Sub btnUpdateTaxCodes_Click(sender As Object, e As EventArgs) Handles btnUpdateTaxCodes.Click

        Dim svc As AccountSvc = Nothing


        Me.Cursor = Cursors.WaitCursor

        'We are going to look at the Avalara Tax Code section of the web site as fetch 
        'all of the tax codes which o are currently active.  We are going to put those tax codes in 
        'a list that we can display

        'The Avalara tax code lists is pretty static but there might be some changes in the future.


        'Real time account lookup & aut
        Try
            ' Uses the saved globals rather than the text boxes, so unsaved connection edits are
            ' not used here.
            svc = New AccountSvc(gblAvalaraURL, gblAvalaraUsername, gblAvalaraPassword)
        Catch ex1 As Exception
            MsgBox(ex1.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        'we will check to see if this account is authorized.  That means does it have access to the 
        ' the Avalara account we are looking for.

        Dim isAuth As AccountSvcProxy.IsAuthorizedResult = Nothing

        Try
            ' The exception message shows the URL and username but masks the password.
            isAuth = svc.IsAuthorized("IsAuthorized")
        Catch ex As Exception
            MsgBox("IsAuthorized Exception: " & ex.Message & vbNewLine & "Avalara URL: " & gblAvalaraURL & vbNewLine & "Username = " & gblAvalaraUsername & vbNewLine & "Password: ********")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        ' Any result other than Success stops the update. Exit Sub sits inside the loop, so the
        ' report shown covers the first message.
        If isAuth.ResultCode <> AccountSvcProxy.SeverityLevel.Success Then
            Dim ErrorCount As Integer = 1
            Dim ErrorReport As String = String.Empty
            For Each Message As AccountSvcProxy.Message In isAuth.Messages
                If ErrorReport <> String.Empty Then
                    ErrorReport = ErrorReport & vbNewLine
                End If
                ErrorReport = ErrorReport & "Error Message " & ErrorCount.ToString & " : " & Message.Name & " Refers to " & Message.RefersTo & vbNewLine
                ErrorReport = ErrorReport & "  Summary: " & Message.Summary & " Source: " & Message.Source & vbNewLine
                ErrorReport = ErrorReport & "  Details: " & Message.Details
                MsgBox(ErrorReport)
                Me.Cursor = Cursors.Default
                Exit Sub
            Next

        End If

        'If we get here we have a valid account with Avalara.
        Dim Company As AccountSvcProxy.Company = svc.GetCompany(gblSage50CompanyCode)
        ' Stops before fetching if the account has no company with the selected code.
        If Company Is Nothing Then
            MsgBox("Company Code " & gblSage50CompanyCode & " not found for account specified")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Now lets try to Fetch the Company tax codes
        Dim taxcodes As List(Of AccountSvcProxy.TaxCode) = Nothing
        Try
            ' FetchTaxCodes throws when the service reports an error, and returns Nothing when no
            ' records come back.
            taxcodes = FetchTaxCodes(svc, Company)
        Catch ex2 As Exception
            MsgBox("Tax Code Fetch exception: " & ex2.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        If taxcodes Is Nothing Then
            MsgBox("No active Tax Codes for specified account")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'If we get here we have an array of items in Avalara which match the search criteria.
        'This will be an array of active tax codes -- we will then put these tax codes into an array.
        Dim TaxCodeIncrement As Integer = 0

        ' Discards the previous codes only after a successful fetch, so a failure above leaves the
        ' old list in place.
        ReDim gblAvaTaxTaxCodes(0)
        gblNumberOfAvaTaxTaxCodeRecords = 0

        For Each tc As AccountSvcProxy.TaxCode In taxcodes

            ' Only active codes are kept, in the order the service returned them.
            If tc.IsActive Then
                gblNumberOfAvaTaxTaxCodeRecords = gblNumberOfAvaTaxTaxCodeRecords + 1
                ' The upper bound equals the new count. For example, after two active codes the
                ' array has indices 0 to 2, and the entries sit at 0 and 1.
                ReDim Preserve gblAvaTaxTaxCodes(gblNumberOfAvaTaxTaxCodeRecords)
                gblAvaTaxTaxCodes(gblNumberOfAvaTaxTaxCodeRecords - 1).TaxCode = tc.TaxCodeValue
                gblAvaTaxTaxCodes(gblNumberOfAvaTaxTaxCodeRecords - 1).Description = tc.Description
                TaxCodeIncrement = TaxCodeIncrement + 1
            End If

        Next

        ' Both lists are refilled because ship options and item codes display tax codes.
        XmlFunctions.UpdateXmlTaxCodes()
        FillShipOptions()
        FillItemCodes()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fetches tax codes filtered to active ones. It throws with the first message's name and
    ''' details on a non-success result, returns Nothing for zero records, and otherwise copies the
    ''' returned array into a new List.
    ''' </summary>
    Private Function FetchTaxCodes(ByVal acct As AccountSvc, ByVal compRec As AccountSvcProxy.Company) As List(Of AccountSvcProxy.TaxCode)

        Dim fr As New AccountSvcProxy.FetchRequest
        fr.Filters = "IsActive=true"
        Dim tcFetch As AccountSvcProxy.TaxCodeFetchResult = acct.TaxCodeFetch(fr)
        If tcFetch.ResultCode <> AccountSvcProxy.SeverityLevel.Success Then
            Throw New Exception("TaxCodeFetch exception: " + tcFetch.Messages(0).Name + ": " + tcFetch.Messages(0).Details)
        End If

        If tcFetch.RecordCount > 0 Then
            Return New List(Of AccountSvcProxy.TaxCode)(tcFetch.TaxCodes)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Shows or hides the result option to match the flag and saves at once. This also runs when
    ''' the tab's Enter handler changes Checked.
    ''' </summary>
    Private Sub cbAutoUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoUpdate.CheckedChanged
        gblAutoUpdate = cbAutoUpdate.Checked
        cbShowAutoUpdateResults.Visible = gblAutoUpdate
        lblShowAutoUpdateResults.Visible = gblAutoUpdate

        XmlFunctions.UpdateXmlGeneralData()

    End Sub

    ''' <summary>
    ''' Saves immediately whenever the box changes.
    ''' </summary>
    Private Sub cbShowAutoUpdateResults_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowAutoUpdateResults.CheckedChanged

        gblShowAutoUpdateResults = cbShowAutoUpdateResults.Checked

        XmlFunctions.UpdateXmlGeneralData()

    End Sub

    ''' <summary>
    ''' Keeps focus in the box while IsTextInteger returns False.
    ''' </summary>
    Private Sub tbRequestTimeout_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbRequestTimeout.Validating
        e.Cancel = Not Me.IsTextInteger(DirectCast(sender, TextBox))
    End Sub

    ''' <summary>
    ''' Treats empty text as valid by writing "0". Otherwise it accepts text that CInt converts to a
    ''' non-negative Integer and shows a message for anything else.
    ''' </summary>
    Private Function IsTextInteger(ByVal target As TextBox) As Boolean

        If target.TextLength = 0 Then
            target.Text = "0"
            Return True
        Else
            Dim myInteger As Integer
            Try
                myInteger = CInt(target.Text)
            Catch ex As Exception
                MsgBox("Timout value must be a positive integer.")
                Return False
            End Try
            If myInteger < 0 Then
                MsgBox("Timeout value must be positive.")
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Rejects every key except carriage return (13), backspace (8) and digits, so typed minus
    ''' signs and decimal points never reach the box.
    ''' </summary>
    Private Sub tbRequestTimeout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbRequestTimeout.KeyPress
        If Not Asc(e.KeyChar) = 13 AndAlso Not Asc(e.KeyChar) = 8 AndAlso Not (IsNumeric(e.KeyChar)) Then
            MessageBox.Show("Please enter positive integers only")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The logging handlers only update globals and mark the file stale. The write happens when the
    ''' Options tab is left or entered again.
    ''' </summary>
    Private Sub tbLoggingFile_TextChanged(sender As Object, e As EventArgs) Handles tbLogFile.TextChanged
        gblLogFile = tbLogFile.Text
        ConfigFileIsStale = True
    End Sub

    Private Sub cbLoggingLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLogLevel.SelectedIndexChanged
        gblLogLevel = cbLogLevel.SelectedItem.ToString
        ConfigFileIsStale = True
    End Sub

    Private Sub cbSoap_CheckedChanged(sender As Object, e As EventArgs) Handles cbLogSoap.CheckedChanged
        gblLogSoap = cbLogSoap.Checked
        ConfigFileIsStale = True

    End Sub

    Private Sub cbLogMessages_CheckedChanged(sender As Object, e As EventArgs) Handles cbLogMessages.CheckedChanged
        gblLogMessages = cbLogMessages.Checked
        ConfigFileIsStale = True

    End Sub

    Private Sub cbLogTransactions_CheckedChanged(sender As Object, e As EventArgs) Handles cbLogTransactions.CheckedChanged
        gblLogTransactions = cbLogTransactions.Checked
        ConfigFileIsStale = True

    End Sub

    ''' <summary>
    ''' Writes the logging settings only if a logging control changed.
    ''' </summary>
    Private Sub TabPageOptions_Leave(sender As Object, e As EventArgs) Handles TabPageOptions.Leave

        If ConfigFileIsStale Then
            XmlFunctions.UpdateXMLAvalaraConfigFile()
        End If
    End Sub

    Private Sub AboutLinkLabelHelpCenter_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles AboutLinkLabelHelpCenter.LinkClicked
        AboutLinkLabelHelpCenter.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("http://help.avalara.com/?cid=LP-126")

        Catch ex As Exception
            MsgBox("Link label error:" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the About text set in Load with this wording when the About page is clicked.
    ''' </summary>
    Private Sub TabPageAbout_Click(sender As Object, e As EventArgs) Handles TabPageAbout.Click
        AboutLabel1.Text = "AvaTax for Sage 50, version " & gblPluginVersion

    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click

    End Sub

    ''' <summary>
    ''' Saves the chosen date range to My.Settings immediately. Errors from saving are ignored.
    ''' </summary>
    Private Sub cbDefaultTransactionDateRange_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbDefaultTransactionDateRange.SelectedValueChanged

        ' Skipped while Loading is True, so Load's own assignment is not saved again.
        If Not Loading Then
            Try
                My.Settings.DefaultTransactionDateRange = cbDefaultTransactionDateRange.Text
                My.Settings.Save()

            Catch ex As Exception
                'do nothing
            End Try
        End If

    End Sub

    Private Sub TabPageOptions_ContextMenuStripChanged(sender As Object, e As EventArgs) Handles TabPageOptions.ContextMenuStripChanged

    End Sub
End Class
End Namespace
