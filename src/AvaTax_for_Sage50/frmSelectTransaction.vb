' Lets the user pick one or more AvaTax-coded sales transactions from the company's journal files
' and shows each next to the tax service's record of the same document. On load the form reads the
' general record to set a default date range and restores the saved combo choices.
' DisplayTransactions then walks the journal headers and matches each one to the reconciled tax
' history by a "CustomerID:Reference" document code. It fills the list view, and tax documents
' that no header matched are added as red "Deleted" rows. OK copies the selection into the gbl*
' globals and closes, so callers read those globals after the dialog returns; the date pickers and
' both combos re-run DisplayTransactions, and column clicks re-sort the list.
Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService
Imports PawCom2
Imports PawCom2.PublicDefinitions
Namespace AvaTax_for_Sage50
Public Class frmSelectTransaction
    ''' <summary>
    ''' ptf is used here only for data file names (General, Customer, JrnlHdr, JrnlRow), and bts
    ''' only for the OK status that every Btrieve call result is compared with.
    ''' </summary>
    Dim ptf As New ptf
    Dim bts As New bts
    ''' <summary>
    ''' The date range being listed. It is set on load by SetDefaultDateRange, by the two date
    ''' pickers or by ListAllTypes, and DisplayTransactions uses it both to choose periods and to
    ''' filter each header's date.
    ''' </summary>
    Dim StartDate As DateTime
    Dim EndDate As DateTime
    ''' <summary>
    ''' The last combo indexes saved to settings, so the change handlers save and act only when the
    ''' index really differs from the stored one.
    ''' </summary>
    Dim OldTypeIndex As Integer = 0
    Dim OldSelectIndex As Integer = 0
    ''' <summary>
    ''' True while the form sets combo indexes itself, so that their SelectedIndexChanged handlers
    ''' neither save settings nor reload the list during that time.
    ''' </summary>
    Dim Loading As Boolean = False
    ''' <summary>
    ''' The header clicked last. Its text carries a two-character "&gt; " or "&lt; " prefix, which
    ''' the column-click handler reads to toggle the order and strips before marking another column.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' The Tag of the first selected row: the header's NRecord, or 0 for "Deleted" rows and before
    ''' anything is selected.
    ''' </summary>
    Private m_SelectedNRecord As Integer

    Public ReadOnly Property SelectedNRecord() As Integer
        Get
            Return m_SelectedNRecord
        End Get
    End Property

    ''' <summary>
    ''' Publishes the current selection to the globals that the caller reads. Column positions must
    ''' match the order in which DisplayTransactions adds subitems: 1 date, 2 reference, 3
    ''' description, 4 amount, 5 tax, 6 status, 7 PO/invoice number, 8 customer index, 9 tax status,
    ''' 10 document code, 11 document type.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim Btrieve As New Btrieve
        Dim myCustomers As New Customers
        Dim CustomerIndex As Integer = 0

        gblFormResponse = "OK"

        gblSelectedNRecord = m_SelectedNRecord

        ' The array is sized to the selection count, so gblTransactions(i) lines up with
        ' SelectedItems(i). OK stays disabled until something is selected, so the count is
        ' normally at least one.
        gblNTransactions = lvTransactions.SelectedItems.Count
        ReDim gblTransactions(gblNTransactions - 1)

        ' The single-row detail globals are filled only for exactly one selection; with several
        ' rows they get the placeholder values below instead.
        If gblNTransactions = 1 Then
            gblSelectedType = lvTransactions.SelectedItems(0).Text
            gblSelectedDate = CDate(lvTransactions.SelectedItems(0).SubItems(1).Text)
            gblSelectedReference = lvTransactions.SelectedItems(0).SubItems(2).Text
            gblSelectedDescription = lvTransactions.SelectedItems(0).SubItems(3).Text
            gblSelectedAmount = CDbl(lvTransactions.SelectedItems(0).SubItems(4).Text)
            gblSelectedCustomerPO = lvTransactions.SelectedItems(0).SubItems(7).Text
            CustomerIndex = CInt(lvTransactions.SelectedItems(0).SubItems(8).Text)

            ' Looks up the row's customer by its index (key 4) to rebuild the document code as
            ' CustomerID:Reference. If the customer is not found, the code stored in column 10 is
            ' used instead. If the customer file cannot be opened, gblSelectedDocumentCode is not
            ' assigned here at all.
            Dim Status As Integer = Btrieve.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
            If Status = bts.OK Then
                myCustomers.Initialize(Btrieve.ThreadIndex)
                Btrieve.SetKeyInt32(CustomerIndex, 0)
                Status = Btrieve.btGetEqual(4)
                If Status = bts.OK Then
                    gblSelectedDocumentCode = myCustomers.CustomerID & ":" & gblSelectedReference
                Else
                    gblSelectedDocumentCode = lvTransactions.SelectedItems(0).SubItems(10).Text
                End If
                myCustomers = Nothing
                Btrieve.btClose()
            End If
            Btrieve = Nothing
        Else
            ' Marker values for a multi-row selection. Callers then use gblTransactions rather
            ' than these fields.
            gblSelectedDate = #1/1/1940#
            gblSelectedReference = ""
            gblSelectedDescription = ""
            gblSelectedAmount = 0.0
        End If

        ' Rows whose status column reads "Problem" are not copied, so their slot keeps default
        ' values while the array length still equals the selection count.
        For i As Integer = 0 To gblNTransactions - 1
            If lvTransactions.SelectedItems(i).SubItems(6).Text <> "Problem" Then
                gblTransactions(i).Type = lvTransactions.SelectedItems(i).Text
                gblTransactions(i).TrxDate = lvTransactions.SelectedItems(i).SubItems(1).Text

                gblTransactions(i).Reference = lvTransactions.SelectedItems(i).SubItems(2).Text
                gblTransactions(i).Customer = lvTransactions.SelectedItems(i).SubItems(3).Text
                gblTransactions(i).Amount = CDbl(lvTransactions.SelectedItems(i).SubItems(4).Text)
                gblTransactions(i).Tax = CDbl(lvTransactions.SelectedItems(i).SubItems(5).Text)
                gblTransactions(i).Status = lvTransactions.SelectedItems(i).SubItems(6).Text
                gblTransactions(i).CustomerPO = lvTransactions.SelectedItems(i).SubItems(7).Text
                gblTransactions(i).Message = ""
                gblTransactions(i).CustomerIndex = CInt(lvTransactions.SelectedItems(i).SubItems(8).Text)
                ' NRecord comes from the item Tag: the header record number for journal rows and 0
                ' for "Deleted" rows.
                gblTransactions(i).NRecord = CInt(lvTransactions.SelectedItems(i).Tag)
                gblTransactions(i).Status2 = lvTransactions.SelectedItems(i).SubItems(9).Text
                gblTransactions(i).DocCode = lvTransactions.SelectedItems(i).SubItems(10).Text
                ' If the row has no twelfth column, reading it throws; the exception is swallowed
                ' and DocType keeps its default.
                Try
                    gblTransactions(i).DocType = lvTransactions.SelectedItems(i).SubItems(11).Text
                Catch ex As Exception
                    ' Do Nothing
                End Try
            End If
        Next i
        ' Closing returns control to the caller, which then checks gblFormResponse.
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Callers tell a cancel from an OK by this string. The globals keep whatever values they
        ' had before.
        gblFormResponse = "Cancel"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads general record 4 to seed the date range, restores the saved combo indexes while
    ''' Loading is set, and lists transactions once. If no company path is set, nothing is loaded
    ''' and the list stays empty.
    ''' </summary>
    Private Sub frmSelectTransaction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Initialize variables
        Dim Btrieve As New Btrieve
        Dim myGeneralData As New GeneralData

        Dim i As Integer

        ' Setting the combo indexes below raises their change handlers. Loading makes those
        ' handlers return at once, so the list is built only once, by the call further down.
        Loading = True

        If gblSage50CompanyPath <> "" Then
            i = Btrieve.btOpen(gblSage50CompanyPath & "\" & ptf.General)
            If i = bts.OK Then
                myGeneralData.Initialize(Btrieve.ThreadIndex)
                ' Seeks the general record whose key value is 4 on key 0, which is the record that
                ' SetDefaultDateRange reads the periods from.
                Btrieve.SetKeyInt16(4, 0)
                i = Btrieve.btGetEqual(0)
                ' A failed read shows the status, releases the open file and closes the form
                ' before any list is built.
                If Not i = bts.OK Then
                    MsgBox("Could not read general.dat file.  Status = " & i)
                    Btrieve.btClose()
                    Btrieve = Nothing
                    myGeneralData = Nothing
                    Me.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Could not open Sage50 general.dat file. Status = " & i)
                Btrieve = Nothing
                myGeneralData = Nothing
                Me.Close()
                Exit Sub
            End If

            ' The range comes from the DefaultTransactionDateRange setting. Both combos show it in
            ' "MMMM dd, yyyy" form, which DisplayTransactions later parses back with
            ' DateTime.Parse.
            SetDefaultDateRange(myGeneralData, StartDate, EndDate)
            ComboBoxFrom.Text = Format(StartDate, "MMMM dd, yyyy")
            ComboBoxTo.Text = Format(EndDate, "MMMM dd, yyyy")
            Btrieve.btClose()
            Btrieve = Nothing
            myGeneralData = Nothing


            formMain.Cursor = Cursors.WaitCursor

            ' Reloads the settings so that indexes saved by an earlier use of this form are the
            ' ones restored here.
            My.Settings.Reload()

            comboType.SelectedIndex = My.Settings.TransactionTypeIndex
            ' The restored selection-filter index is not applied on load, because Loading keeps
            ' the comboSelect handler from running its auto-select.
            comboSelect.SelectedIndex = My.Settings.TransactionSelectIndex

            OldTypeIndex = My.Settings.TransactionTypeIndex
            OldSelectIndex = My.Settings.TransactionSelectIndex

            btnRefreshList.Visible = False
            lvTransactions.Visible = True
            ' OK stays disabled until lvTransactions_SelectedIndexChanged sees at least one
            ' selected row.
            ButtonOK.Enabled = False
            m_SelectedNRecord = 0

            DisplayTransactions()

            formMain.Cursor = Cursors.Default
            Loading = False
        End If
    End Sub

    ''' <summary>
    ''' The default From and To of the transaction list, as the DefaultTransactionDateRange setting
    ''' names it. myGeneralData holds General record 4 (the periods).
    ''' </summary>
    Friend Shared Sub SetDefaultDateRange(ByVal myGeneralData As GeneralData, ByRef StartDate As DateTime, ByRef EndDate As DateTime)
        ' An unrecognised setting value falls through every inner case, leaving Date1 at today, so
        ' both ends of the range are today's date.
        Select Case My.Settings.DefaultTransactionDateRange
            Case "Sage50 Current Month"
                ' The start and end dates of the current period are read from the general record,
                ' not computed from today's date.
                Dim CurrentPeriod As Short = myGeneralData.CurrentPeriod
                StartDate = myGeneralData.PeriodStartDate(CurrentPeriod)
                EndDate = myGeneralData.PeriodEndDate(CurrentPeriod)
            Case Else
                ' Default reporting date selection.  Not Sage50 Current Period (month)
                Dim TodaysDate As Date = Today
                Dim Date1 As Date = Today
                Select Case My.Settings.DefaultTransactionDateRange
                    Case "All"
                        ' A ten-year span: for any year Y the start is January 1 of year Y minus
                        ' 10.
                        Date1 = DateSerial(TodaysDate.Year, 1, 1).AddYears(-10)
                    Case "This Year"
                        Date1 = DateSerial(TodaysDate.Year, 1, 1)
                    Case "Last 6 Months"
                        ' Month-based ranges count the current month. In month 7, "Last 6 Months"
                        ' starts on the 1st of month 2, which is six whole months including the
                        ' current one.
                        Date1 = DateSerial(TodaysDate.Year, TodaysDate.Month, 1).AddMonths(-5)
                    Case "Last 3 Months"
                        Date1 = DateSerial(TodaysDate.Year, TodaysDate.Month, 1).AddMonths(-2)
                    Case "Last 2 Months"
                        Date1 = DateSerial(TodaysDate.Year, TodaysDate.Month, 1).AddMonths(-1)
                    Case "This Month"
                        Date1 = DateSerial(TodaysDate.Year, TodaysDate.Month, 1)
                    Case "Last 2 Weeks"
                        ' Day-based ranges include today. "Last Week" goes back 7 days and forward
                        ' 1, so it covers today plus the six days before it; "Last 30 Days" uses
                        ' -29 for the same reason.
                        Date1 = TodaysDate.AddDays(-14).AddDays(1)
                    Case "Last Week"
                        Date1 = TodaysDate.AddDays(-7).AddDays(1)
                    Case "Last 30 Days"
                        Date1 = TodaysDate.AddDays(-29)
                    Case "Last 4 Days"
                        Date1 = TodaysDate.AddDays(-3)
                    Case "Last 3 Days"
                        Date1 = TodaysDate.AddDays(-2)
                    Case "Last 2 Days"
                        Date1 = TodaysDate.AddDays(-1)
                End Select
                ' Any start on or before the first cutoff constant is moved to the later constant,
                ' so "All" can never reach before it.
                If Date1 <= #1/1/1990# Then Date1 = #1/1/1991#
                If TodaysDate <= #1/1/1990# Then TodaysDate = Today
                StartDate = Date1
                EndDate = TodaysDate
        End Select
    End Sub

    ''' <summary>
    ''' Lists every type dated FromDate to ToDate without saving a choice of the user's, as Auto
    ''' Update takes its new transactions.
    ''' </summary>
    Friend Sub ListAllTypes(ByVal FromDate As Date, ByVal ToDate As Date)
        ' Sets the type combo to its first entry with Loading raised, so the saved type index is
        ' not overwritten and the list is not built twice, then lists once for the given range.
        Loading = True
        comboType.SelectedIndex = 0
        Loading = False
        StartDate = FromDate
        EndDate = ToDate
        ComboBoxFrom.Text = Format(StartDate, "MMMM dd, yyyy")
        ComboBoxTo.Text = Format(EndDate, "MMMM dd, yyyy")
        DisplayTransactions()
    End Sub

    Private Sub ComboBoxFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFrom.Click
        Dim frmDate As New frmDate
        ' Converts the form's outer size into screen coordinates under the combo. For example,
        ' Width 816 with ClientSize.Width 800 gives a border of 8; Height 639 with
        ' ClientSize.Height 600 gives a title bar of 639-600-16=23. The picker then opens at
        ' Left+8+ComboBoxFrom.Left and Top+8+23+ComboBoxFrom.Top+ComboBoxFrom.Height.
        Dim BorderWidth As Integer = CInt((Me.Width - Me.ClientSize.Width) / 2)
        Dim TitlebarHeight As Integer = (Me.Height - Me.ClientSize.Height - 2 * BorderWidth)

        frmDate.FormLocation(Me.Left + BorderWidth + ComboBoxFrom.Left, Me.Top + BorderWidth + TitlebarHeight + ComboBoxFrom.Top + ComboBoxFrom.Height)

        frmDate.SelectedDate = StartDate
        frmDate.ShowDialog()
        ' StartDate takes whatever the picker returns, with no check against EndDate here; the
        ' check happens in the To picker opened next.
        StartDate = frmDate.SelectedDate

        ComboBoxFrom.Text = Format(StartDate, "MMMM dd, yyyy")

        ' Choosing a start always opens the end picker as well. The list is rebuilt only there,
        ' after the end date is accepted.
        ComboBoxTo_Click(sender, e)

    End Sub

    Private Sub ComboBoxTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTo.Click
        Dim frmDate As New frmDate
        Dim BorderWidth As Integer = CInt((Me.Width - Me.ClientSize.Width) / 2)
        Dim TitlebarHeight = (Me.Height - Me.ClientSize.Height - 2 * BorderWidth)

        frmDate.FormLocation(Me.Left + BorderWidth + ComboBoxTo.Left, Me.Top + BorderWidth + TitlebarHeight + ComboBoxTo.Top + ComboBoxTo.Height)

        frmDate.SelectedDate = EndDate
        frmDate.ShowDialog()

        ' An end date earlier than StartDate is rejected, leaving EndDate and the list unchanged.
        ' The new StartDate and its text, set just before, are kept.
        If frmDate.SelectedDate < StartDate Then
            MsgBox("you must select a date that on or after the start date.")

        Else
            EndDate = frmDate.SelectedDate

            ComboBoxTo.Text = Format(EndDate, "MMMM dd, yyyy")

            DisplayTransactions()
            lvTransactions.Focus()
        End If


        frmDate = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds lvTransactions. It reads the tax history for the shown dates, then scans the
    ''' headers of four journals across the matching periods, keeping AvaTax-coded ones of the
    ''' chosen type. Each kept header is compared with its tax document to derive a status column,
    ''' and tax documents matched by no header are appended as "Deleted". Every exit, including both
    ''' GoTo ExitLoop paths, goes through the close-up code at the end.
    ''' </summary>
    Private Sub DisplayTransactions()

        'variables needed for this form only.
        Dim Status As Integer

        Dim SelectedType As String = ""
        Dim TransactionType As String
        Dim Journal As Short
        Dim JournalEx As Short
        Dim JournalType As Integer

        Dim StartPeriodNo As Short
        Dim EndPeriodNo As Short

        Dim btrHeader As New Btrieve
        Dim JrnlData As New JrnlHdr


        Dim btrDetail As New Btrieve
        Dim DetailData As New JrnlRow

        Dim btrCustomer As New Btrieve
        Dim CustomersData As New Customers

        Dim Total As Double

        Dim Message As String
        Dim Reference As String = ""

        ' variables related to avatax
        Dim avajrnl As Integer = 1
        Dim myTaxResult As GetTaxResult
        Dim DocId As Integer
        Dim mDocType As String = String.Empty
        Dim mResultCode As SeverityLevel
        Dim isSelectable As Boolean = False
        Dim DocCodeAC As String = String.Empty
        Dim DkeyAC As String = String.Empty

        ' Initialize variables

        Cursor = Cursors.WaitCursor

        ' Converts the dates to period numbers for the key seek. GetPeriod returns 0 when no
        ' period contains the date.
        StartPeriodNo = GetPeriod(StartDate)
        EndPeriodNo = GetPeriod(EndDate)

        ' Open files
        Status = btrHeader.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2)
        ' Returns with the existing list untouched when the header file cannot be opened.
        If Not Status = bts.OK Then
            MsgBox("Could not open JrnlHdr.dat file.  Status = " & Status)
            Exit Sub
        End If
        JrnlData.Initialize(btrHeader.ThreadIndex)

        Status = btrDetail.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, -2)
        DetailData.Initialize(btrDetail.ThreadIndex)

        Status = btrCustomer.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
        CustomersData.Initialize(btrCustomer.ThreadIndex)


        ' Assign the selected transaction type
        SelectedType = comboType.SelectedItem.ToString

        ' Reset ListView
        lvTransactions.Visible = True
        lvTransactions.Items.Clear()
        lvTransactions.View = View.Details
        ' Sorting is turned off while rows are added, so they keep insertion order, and is turned
        ' back on once the list is complete.
        lvTransactions.Sorting = Windows.Forms.SortOrder.None
        lvTransactions.HeaderStyle = ColumnHeaderStyle.Clickable
        lvTransactions.FullRowSelect = True

        ' Start get list of documents from AvaTax
        Dim historyRequest As New ReconcileTaxHistoryRequest() 'Get codes by name anf get other document information by code
        ' Requests every document of any status and type for the company, between the dates parsed
        ' back from the two combo texts.
        historyRequest.CompanyCode = gblSage50CompanyCode
        historyRequest.DocStatus = -1 'DocStatus.Any
        historyRequest.DocType = -1 'DocumentType.Any
        historyRequest.StartDate = DateTime.Parse(ComboBoxFrom.Text)
        historyRequest.EndDate = DateTime.Parse(ComboBoxTo.Text)

        ' Contact AvaTax (Get record count (number of documents in AvaTax)
        Dim taxClient As New Avalara.AvaTax.Adapter.TaxService.TaxSvc()
        ' Owner must be a formMain, or CType throws; that form puts its configuration on the
        ' client before the call.
        CType(Owner, formMain).SetConfig(taxClient)
        Dim historyResult As ReconcileTaxHistoryResult
        Dim RecordCount As Integer = 0

        ' A failing history call is reported and jumps straight to the cleanup, so the list stays
        ' empty because it was already cleared above.
        Try
            historyResult = taxClient.ReconcileTaxHistory(historyRequest)
            mResultCode = historyResult.ResultCode
            Dim strResultCode As String = mResultCode.ToString
            RecordCount = historyResult.RecordCount  ' this is the number of documents in the avatax db

        Catch ex As Exception
            MsgBox("Failure calling taxSvc.ReconcileTaxHistory(reconcileTaxHistoryRequest) with" & vbCrLf & _
                   "reconcileTaxHistoryRequest.CompanyCode = " & _
                       gblSage50CompanyCode & vbCrLf & _
                   "reconcileTaxHistoryRequest.DocStatus = DocStatus.Any" & vbCrLf & _
                   "reconcileTaxHistoryRequest.DocType = DocumentType.Any" & vbCrLf & _
                   "reconcileTaxHistoryRequest.StartDate = " & DateTime.Parse(ComboBoxFrom.Text) & vbCrLf & _
                   "reconcileTaxHistoryRequest.EndDate = " & DateTime.Parse(ComboBoxTo.Text) & _
                    vbCrLf & vbCrLf & "Error Message: " & vbCrLf & ex.Message)

            GoTo ExitLoop
        End Try


        ' One flag per tax document: flag i belongs to the i-th entry of GetTaxResults and is set
        ' when some header produces that document's code. With no documents, the single element is
        ' never used.
        Dim taxDocFound(0) As Boolean
        taxDocFound(0) = False
        If RecordCount > 0 Then
            ReDim taxDocFound(RecordCount - 1)
            For i As Integer = 0 To RecordCount - 1
                taxDocFound(i) = False
            Next i
        End If
        ' End get list of documents from avatax

        ' for each document type (sales order, invoice, credit memo, proposal (for Timberline only), go to Header 
        For avajrnl = 1 To 4
            Dim JournalNumber As Short
            ' The four journal numbers are scanned in this order, so rows are added journal by
            ' journal before the final sort.
            If avajrnl = 1 Then
                JournalNumber = 3
            ElseIf avajrnl = 2 Then
                JournalNumber = 11
            ElseIf avajrnl = 3 Then
                JournalNumber = 12
            Else
                JournalNumber = 1
            End If

            ' Builds key 7 from the journal number and the start period, then positions on the
            ' first header at or after that key.
            btrHeader.SetKeyInt16(JournalNumber, 0)
            btrHeader.SetKeyInt16(StartPeriodNo, 2)
            btrHeader.SetKeyString(vbNullChar, 1, 4)
            Status = btrHeader.btGetGreaterThanOrEqual(7)


            ' Scanning stops at the first read failure, at a header past the end period, or when
            ' the key moves to another journal.
            Do Until Not Status = bts.OK Or JrnlData.Period > EndPeriodNo Or JrnlData.JournalID <> JournalNumber


                Journal = JrnlData.JournalID

                JournalEx = JrnlData.JournalEx
                JournalType = JrnlData.JrnlTypeEx

                ' Before version 18, JournalEx is derived from the journal and JrnlTypeEx. For
                ' example, journal 3 with type 2 becomes 9, which the branches below list as
                ' "Sales Credit Memo".
                If PTVersion < 18 Then
                    If Journal = 3 Then
                        'Accounts receivable invoices
                        If JournalType = 2 Then
                            JournalEx = 9
                        ElseIf JournalType = 7 Then
                            JournalEx = 10
                        Else
                            JournalEx = 8
                        End If
                    ElseIf Journal = 11 Then
                        'Bound Estimates/Proposals??
                        If JournalType = 0 Then
                            JournalEx = 19
                        Else
                            JournalEx = 20
                        End If
                    ElseIf Journal = 12 Then
                        JournalEx = 21
                    ElseIf Journal = 1 Then
                        JournalEx = 3    ' 3 = Cash receipt
                    Else
                        JournalEx = 0 ' No transaction
                    End If
                End If

                ' isSelectable True means this header is skipped: no row is added, although it can
                ' still mark a tax document as found further down.
                isSelectable = False
                TransactionType = ""

                If gblDebugIt Then
                    TransactionType = "Sales Order"
                End If

                ' Only headers whose tax code starts with "AVATAX" in any letter case, and whose
                ' date lies inside the exact range, are considered. The period seek above only
                ' narrows the scan to whole periods.
                If JrnlData.SalesTaxCode.ToUpper.StartsWith("AVATAX") And JrnlData.TrxDate >= StartDate And JrnlData.TrxDate <= EndDate Then

                    If JournalEx = 8 Then
                        'Invoices
                        If SelectedType = "All" Or SelectedType = "Sales Invoice" Then
                            TransactionType = "Sales Invoice"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 9 Then
                        If SelectedType = "All" Or SelectedType = "Sales Credit Memo" Then
                            TransactionType = "Sales Credit Memo"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 10 Then
                        If SelectedType = "All" Or SelectedType = "Sales from Proposal" Then
                            TransactionType = "Sales from Proposal"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 19 Then
                        ' Sales Order
                        If SelectedType = "All" Or SelectedType = "Sales Order" Then
                            TransactionType = "Sales Order"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 20 Then
                        ' was Purchase Order, changed to Proposal (for Timberline)
                        If SelectedType = "All" Or SelectedType = "Proposal" Then
                            TransactionType = "Proposal"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 21 Then
                        'Purchase Journal
                        If SelectedType = "All" Or SelectedType = "Quote" Then
                            ' was Purchase, changed to Quote
                            TransactionType = "Quote"
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    ElseIf JournalEx = 3 Then
                        If SelectedType = "All" Or SelectedType = "Receipt" Then
                            TransactionType = "Receipt"
                            ' For Cash Receipts, or Bank Journals in Sage, skip any transactions that are not deposits.
                            ' Includes Trasferred penalties "() = 0"
                            ' And "AmountPaid" = 0.0 for Receipts entered as transfered invoice. (Receipt with Memo)
                            If Not JrnlData.AmountPaid = 0.0 Or JrnlData.Amount = 0.0 Then
                                ' Skip
                                isSelectable = True
                            End If
                        Else
                            ' Skip
                            isSelectable = True
                        End If
                    Else
                        ' Skip
                        If (JournalEx < 0) Or (JournalEx > 21) Then
                            isSelectable = True
                            MsgBox("")
                        Else
                            ' Valid JournalEx, but not selected by user, chage filter.
                            isSelectable = True
                        End If
                    End If
                Else
                    isSelectable = True
                End If

                If gblDebugIt And Journal = 11 And JrnlData.SalesTaxCode.ToUpper.StartsWith("AVATAX") Then
                    If JournalEx < 0 Or JournalEx > 21 Then
                        MsgBox("JournalEx not valid:" & vbCrLf & TransactionType & " " & JrnlData.Reference & vbCrLf & _
                               "Date: " & JrnlData.TrxDate & vbCrLf & _
                               "StartDate: " & StartDate & vbCrLf & _
                               "EndDate: " & EndDate & vbCrLf & _
                               "Amount: " & JrnlData.Amount & vbCrLf & _
                               "JournalEx: " & JrnlData.JournalEx & vbCrLf & _
                               "TaxCode: " & JrnlData.SalesTaxCode & vbCrLf & _
                               "Skip? " & isSelectable)
                    End If
                End If

                ' From here the header becomes a list row: find its tax document, derive the
                ' status, compute tax from the detail rows, and add the columns.
                If Not isSelectable Then

                    ' Find customer name for Sage50 transaction
                    ' Get problem description for Sage50 transaction
                    ' Get select value for Sage50 transaction
                    ' Get NRecord for Sage50 transaction
                    ' Get Sage50 Transaction Amount
                    ' Get AvaTax Transaction Type and Transaction Amount

                    Message = ""
                    DocId = 0
                    DocCodeAC = ""
                    DkeyAC = ""
                    ' Looks up the header's customer by IDNumber on key 4, so CustomerID can be
                    ' used in the document code and in messages.
                    btrCustomer.SetKeyInt32(JrnlData.IDNumber, 0)
                    Status = btrCustomer.btGetEqual(4)

                    ' Get matching document from AvaTax
                    For Each myTaxResult In historyResult.GetTaxResults

                        DocId += 1
                        If (myTaxResult.ResultCode = SeverityLevel.Success) Then
                            ' Get customer name
                            btrCustomer.SetKeyInt32(JrnlData.IDNumber, 0)
                            Status = btrCustomer.btGetEqual(4)

                            If (CustomersData.CustomerID & ":" & JrnlData.Reference) <> myTaxResult.DocCode Then
                                Continue For
                            End If

                            ' DocCodeAC keeps the tax document's own status for the tax-status
                            ' column, while DkeyAC starts from it and may become "Changed".
                            DocCodeAC = myTaxResult.DocStatus.ToString
                            DkeyAC = DocCodeAC
                            mDocType = myTaxResult.DocType.ToString

                            ' Sage50 transaction amount! Sage bug fix for amount paid on Bank Recond)
                            Total = 0.0

                            Total = JrnlData.Amount

                            ' If AvaTax transaction has the same amount as the Sage50 transaction, then exit loop (transaction has been saved).
                            ' If AvaTax transaction shows the wrong amount, set the AvaTax status to Changed
                            If (Math.Abs(CType((myTaxResult.TotalAmount + myTaxResult.TotalTax), Decimal) - Total) <= 0.00001) OrElse DkeyAC = "Cancelled" Then
                                Exit For
                            Else
                                DkeyAC = "Changed"
                                Exit For
                            End If

                        Else ' Not Success
                            ' A failed result does not end the scan; the message records only the
                            ' latest failure seen.
                            Message = "ReconcileTaxHistoryResult failed for TaxResult " & DocId & ".   Status = " & myTaxResult.ResultCode
                        End If

                    Next myTaxResult

                    If DkeyAC = "New" Then
                        ' This should not happen
                        Message = "ReconcileTaxHistoryResult returned mDocStatus = 'New' for Tax Result " & DocId
                    End If

                    ' When no tax document matched, invoices, credit memos and receipts show
                    ' "Unposted" or "New" according to the header's Posted flag. Other types stay
                    ' blank here.
                    If DkeyAC = "" Then
                        If TransactionType = "Sales Invoice" Or TransactionType = "Sales Credit Memo" Or TransactionType = "Receipt" Then
                            If JrnlData.Posted = False Then
                                DkeyAC = "Unposted"
                            Else
                                DkeyAC = "New"
                            End If

                        End If
                    End If

                    ' Problems are shown at once, one message box per header, and the row is still
                    ' added.
                    If Message <> "" Then
                        Message = "Transaction " & JrnlData.IDNumber & " for " & CustomersData.CustomerID & " & problem:" & vbCrLf & Message
                    End If

                    ' Add row to the listview table
                    If Message <> "" Then
                        MsgBox(Message)
                    End If

                    If gblDebugIt Then
                        If Journal = 11 Then
                            MsgBox("Add item to list with reference " & JrnlData.Reference)
                        End If
                    End If

                    ' The subitem order below is the column layout that ButtonOK_Click and
                    ' comboSelect_SelectedIndexChanged read by index.
                    Dim item As New ListViewItem(TransactionType)

                    item.SubItems.Add(JrnlData.TrxDate.ToShortDateString)

                    If JrnlData.JournalID = 12 Then
                        item.SubItems.Add(JrnlData.Reference)
                    Else
                        item.SubItems.Add(JrnlData.Reference)

                    End If

                    item.SubItems.Add(JrnlData.Description)
                    item.SubItems.Add(Format(JrnlData.Amount, "0.00"))

                    ' Sage bug (amount paid on bank recon) requires us to compute tax from detailed rows
                    Dim ComputedTax As Double = 0.0

                    ' Detail rows for the header are found by seeking its NRecord on key 0 and
                    ' reading forward while NRecord still matches.
                    btrDetail.SetKeyInt32(JrnlData.NRecord, 0)
                    Status = btrDetail.btGetGreaterThanOrEqual(0)

                    ' Read tax rows until finding the first one.  (It should be the one for AvaTax.)
                    ' AvaTax always picks the first tax of the file processed (based on taxAcct order).
                    Do Until Not Status = bts.OK Or DetailData.NRecord <> JrnlData.NRecord

                        ' The first tax row (TrxType 5) whose description starts with AVATAX or
                        ' AVALARA gives the tax, with its sign reversed. For example, an Amount of
                        ' -8.25 gives 8.25 from version 19 on; before that, the Extension is also
                        ' subtracted.
                        If DetailData.TrxType = 5 Then        ' Tax rows have TrxType 5
                            If DetailData.Description.ToUpper.StartsWith("AVATAX") Or DetailData.Description.ToUpper.StartsWith("AVALARA") Then
                                ' Found Tax row for AvaTax.
                                ' Is it extension? (<V19 Sage50), Or Amount? (>=v19 Sage50)
                                If PTVersion >= 19.0 Then
                                    ComputedTax = -DetailData.Amount
                                Else
                                    ComputedTax = -1 * DetailData.Amount - DetailData.Extension
                                End If
                                Exit Do
                            End If
                        End If
                        Status = btrDetail.btGetNext(0)
                    Loop

                    ' For quotes and sales orders, the status is replaced by whether tax was
                    ' found, "New" when it is zero, and the PO/invoice column uses
                    ' CustomerInvoiceNo instead of PurchaseOrderNumber.
                    If TransactionType = "Quote" Or TransactionType = "Sales Order" Then

                        If ComputedTax = 0.0 Then
                            DkeyAC = "New"
                        Else
                            DkeyAC = "Tax Computed"
                        End If

                        Reference = JrnlData.CustomerInvoiceNo
                    Else
                        Reference = JrnlData.PurchaseOrderNumber
                    End If
                    ' Get the correct tax account

                    Dim taxindex As Integer = GetTaxAccountIndex(JrnlData.SalesTaxCode)

                    ' A negative index from GetTaxAccountIndex is a failure code mapped to a
                    ' message. The row is not added, and the jump to ExitLoop ends the whole
                    ' listing, skipping the remaining headers and the "Deleted" rows.
                    If taxindex < 0 Then
                        Dim strErr As String = String.Empty
                        Select Case taxindex
                            Case Is = -1  ' File Open error
                                strErr = "Tax authority data file could not be opened"
                            Case Is = -2
                                strErr = "No tax authority found for Tax Account " & JrnlData.SalesTaxCode
                            Case Is = -3
                                strErr = "Tax Account " & JrnlData.SalesTaxCode & " has multiple tax authorities, which is not allowed."
                            Case Is = -4
                                strErr = "Sales Tax Code data file could not be opened"
                            Case Is = -5
                                strErr = "Tax Account record '" & JrnlData.SalesTaxCode & "' could not be found"
                        End Select

                        MsgBox("Problem with transaction " & JrnlData.Reference & ": " & strErr)
                        DkeyAC = "Problem"
                        GoTo ExitLoop
                    End If

                    item.SubItems.Add(Format(ComputedTax, "0.00"))
                    item.SubItems.Add(DkeyAC)
                    item.SubItems.Add(Reference)
                    item.SubItems.Add(JrnlData.IDNumber.ToString)
                    item.SubItems.Add(DocCodeAC)
                    item.SubItems.Add(CustomersData.CustomerID & ":" & JrnlData.Reference)
                    item.SubItems.Add(mDocType.ToString)
                    ' The Tag carries the header record number, which becomes SelectedNRecord and
                    ' NRecord for the caller.
                    item.Tag = JrnlData.NRecord
                    lvTransactions.Items.Add(item)

                End If

                ' Runs for every header in the period range, skipped or not, so a tax document
                ' whose header is filtered out by type or date is not shown as "Deleted".
                Dim DocIndex As Integer = 0
                For Each myTaxResult In historyResult.GetTaxResults
                    btrCustomer.SetKeyInt32(JrnlData.IDNumber, 0)
                    Status = btrCustomer.btGetEqual(4)
                    If CustomersData.CustomerID & ":" & JrnlData.Reference = myTaxResult.DocCode Then
                        taxDocFound(DocIndex) = True
                        Exit For
                    End If
                    DocIndex += 1
                Next

                ' Advances on key 7, so the Do Until test sees the next header's period and
                ' journal.
                Status = btrHeader.btGetNext(7)
            Loop 'end of JrnlData table

        Next ' avajrnl, to get the other document types (sales order, invoice, credit memo, proposal)


        If RecordCount > 0 Then

            ' Each tax document never matched is added once. The inner loop walks GetTaxResults up
            ' to position i, and GoTo NextI leaves it as soon as that entry is added.
            For i As Integer = 0 To RecordCount - 1
                If taxDocFound(i) = False Then
                    Dim DocCounter As Integer = 0
                    For Each myTaxResult In historyResult.GetTaxResults
                        If DocCounter = i Then
                            ' These rows show the tax service's type name, date, and totals, with
                            ' status "Deleted", customer index 0 and Tag 0, drawn in red.
                            Dim item As New ListViewItem(myTaxResult.DocType.ToString)
                            item.SubItems.Add(Format(myTaxResult.DocDate, "M/d/yyyy"))
                            Dim DocCodeSplit() As String = Nothing
                            DocCodeSplit = myTaxResult.DocCode.Split(CChar(":"))
                            ' A code of the form "CUST:REF" is split so that REF fills the
                            ' reference column and CUST the description column. Any other code
                            ' uses ReferenceCode and the whole code.
                            If DocCodeSplit.Count() = 2 Then
                                item.SubItems.Add(DocCodeSplit(1).ToString)
                                item.SubItems.Add(DocCodeSplit(0).ToString)
                            Else
                                item.SubItems.Add(myTaxResult.ReferenceCode)
                                item.SubItems.Add(myTaxResult.DocCode)
                            End If
                            item.SubItems.Add(myTaxResult.TotalAmount.ToString)
                            item.SubItems.Add(myTaxResult.TotalTax.ToString)
                            item.SubItems.Add("Deleted")
                            item.SubItems.Add("")
                            item.SubItems.Add(0.ToString)
                            item.SubItems.Add(myTaxResult.DocStatus.ToString)
                            item.SubItems.Add(myTaxResult.DocCode)
                            item.SubItems.Add("")
                            item.ForeColor = Color.Red
                            item.Tag = 0
                            lvTransactions.Items.Add(item)
                            GoTo NextI
                        End If
                        DocCounter += 1
                    Next
                End If
NextI:
            Next i
        End If

' Shared close-up for the normal end and for both jumps, so the three files are closed on every
' path that reaches here.
ExitLoop:
        btrCustomer.btClose()
        btrCustomer = Nothing
        CustomersData = Nothing

        btrHeader.btClose()
        btrHeader = Nothing
        JrnlData = Nothing

        btrDetail.btClose()
        btrDetail = Nothing
        DetailData = Nothing

        taxClient = Nothing
        historyRequest = Nothing
        historyResult = Nothing

        ' Sort the items in the list
        lvTransactions.Sorting = Windows.Forms.SortOrder.Ascending

        ReDim taxDocFound(0)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds the list with the current dates and type, then hides the button again.
    ''' </summary>
    Private Sub btnRefreshList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshList.Click
        DisplayTransactions()
        lvTransactions.Focus()
        btnRefreshList.Visible = False
    End Sub


    Private Sub GetStartAndEndPeriod(ByVal StartPeriod As Integer, ByVal EndPeriod As Integer)
        Dim Btrieve As New Btrieve
        Dim myGeneralData As New GeneralData

        Dim Status As Integer

        ' Defaults used when no period contains the date. The loop keeps the last period, from 15
        ' to 41, whose start and end enclose StartDate and EndDate.
        StartPeriod = 15
        EndPeriod = 40

        If gblSage50CompanyPath <> "" Then
            Status = Btrieve.btOpen(gblSage50CompanyPath & "\" & ptf.General)
            If Status = bts.OK Then
                myGeneralData.Initialize(Btrieve.ThreadIndex)
                Btrieve.SetKeyInt16(4, 0)
                Status = Btrieve.btGetEqual(0)

                If Not Status = bts.OK Then
                    Btrieve.btClose()
                    Btrieve = Nothing
                    myGeneralData = Nothing
                    Me.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Could not open Sage50 general.dat file.")
                Btrieve = Nothing
                myGeneralData = Nothing
                Me.Close()
                Exit Sub
            End If

            Dim PeriodNo As Short = 15

            Do Until PeriodNo > 41
                If myGeneralData.PeriodStartDate(PeriodNo) <= StartDate And myGeneralData.PeriodEndDate(PeriodNo) >= StartDate Then
                    StartPeriod = PeriodNo
                End If

                If myGeneralData.PeriodStartDate(PeriodNo) <= EndDate And myGeneralData.PeriodEndDate(PeriodNo) >= EndDate Then
                    EndPeriod = PeriodNo
                End If

                PeriodNo += 1
            Loop

            Btrieve.btClose()
            Btrieve = Nothing
            myGeneralData = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the highest-numbered period from 15 to 41 whose dates include myDate. For a date
    ''' that is both the end of period 20 and the start of period 21, it returns 21. It returns 0
    ''' when no period matches, when there is no company path, or when the general file cannot be
    ''' read, and in the last case the form is also closed.
    ''' </summary>
    Private Function GetPeriod(ByVal myDate As DateTime) As Short
        Dim PeriodNo As Short = 0

        Dim Btrieve As New Btrieve
        Dim myGeneralData As New GeneralData

        If gblSage50CompanyPath <> "" Then
            Dim status As Integer = Btrieve.btOpen(gblSage50CompanyPath & "\" & ptf.General)
            If status = bts.OK Then
                myGeneralData.Initialize(Btrieve.ThreadIndex)
                Btrieve.SetKeyInt16(4, 0)
                status = Btrieve.btGetEqual(0)

                If Not status = bts.OK Then
                    Btrieve.btClose()
                    Btrieve = Nothing
                    myGeneralData = Nothing
                    Me.Close()
                    Return PeriodNo
                End If
            Else
                MsgBox("Could not open Sage50 general.dat file.")
                Btrieve = Nothing
                myGeneralData = Nothing
                Me.Close()
                Return PeriodNo
            End If

            ' Get the last matching PeriodNo (when specified date is at the edge of two periods)
            Dim period As Short = 15

            Do Until period > 41

                If myGeneralData.PeriodStartDate(period) <= myDate And myGeneralData.PeriodEndDate(period) >= myDate Then
                    PeriodNo = period
                End If

                period += 1
            Loop

            Btrieve.btClose()
            Btrieve = Nothing
            myGeneralData = Nothing
            Return PeriodNo
        End If
    End Function

    ''' <summary>
    ''' A repeat click on the same column toggles the order: "&gt; Date" (ascending) becomes "&lt;
    ''' Date", then "&gt; Date" again. A different column always starts ascending, and the old
    ''' column first loses its two-character prefix.
    ''' </summary>
    Private Sub lvTransactions_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTransactions.ColumnClick
        ' Determine whether the column is the same as the last column clicked.
        ' (This is required to determine whether to sort incrementally or decrementally if the same column is clicked twice.)
        Dim clickedCol As ColumnHeader = Me.lvTransactions.Columns(e.Column)
        Dim SortingOrder As SortOrder

        If m_SortingColumn Is Nothing Then
            SortingOrder = SortOrder.Ascending
        Else
            If clickedCol.Equals(m_SortingColumn) Then

                ' The clicked column is the same as the prior column (so toggle the sort order)
                '
                ' Determine the sort order.
                ' Toggle the sort order from last time.
                If m_SortingColumn.Text.StartsWith("> ") Then
                    SortingOrder = SortOrder.Descending
                Else
                    SortingOrder = SortOrder.Ascending
                End If

            Else
                ' New column was clicked, and it is different than the prior column
                'Determine the sort order. Default to ascending.
                SortingOrder = SortOrder.Ascending
            End If

            ' Remove arrow from prior column clicked.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)

        End If

        ' Display a new arrow indicating the current sort order.
        m_SortingColumn = clickedCol
        If SortingOrder = Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = CStr("> " + m_SortingColumn.Text)

        Else
            ' Display a down arrow if sorting in descending order.
            m_SortingColumn.Text = CStr("< " + m_SortingColumn.Text)
        End If

        ' Hands the column index and chosen order to ListViewComparer, and Sort applies it at
        ' once.
        Me.lvTransactions.ListViewItemSorter = New ListViewComparer(e.Column, SortingOrder)

        ' Call the sort method to manually sort.
        Me.lvTransactions.Sort()
    End Sub

    Private Sub lvTransactions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTransactions.DoubleClick
        ' Records the clicked row first, so that OK publishes up-to-date selection data.
        lvTransactions_SelectedIndexChanged(sender, e)
        ButtonOK_Click(sender, e)
    End Sub

    Private Sub lvTransactions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTransactions.SelectedIndexChanged
        If lvTransactions.SelectedItems.Count > 0 Then
            ' Only the first selected row's Tag is kept. Clearing the selection does not disable
            ' OK again.
            m_SelectedNRecord = CInt(lvTransactions.SelectedItems(0).Tag)
            ButtonOK.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A real change of type is saved and the list rebuilt. The selection filter is not re-applied
    ''' to the new rows.
    ''' </summary>
    Private Sub comboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboType.SelectedIndexChanged
        If Not Loading Then
            If comboType.SelectedIndex <> OldTypeIndex Then
                ' Changed to new value, save it.
                OldTypeIndex = comboType.SelectedIndex
                My.Settings.TransactionTypeIndex = comboType.SelectedIndex
                My.Settings.Save()
                DisplayTransactions()
                lvTransactions.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the new selection filter and applies it to the rows now listed. Index 0 leaves the
    ''' selection as it is, 1 only clears it, 2 selects every row, 3 selects "Sales Invoice" rows,
    ''' and 4 to 6 select rows whose status column reads "New", "Saved" or "Changed".
    ''' </summary>
    Private Sub comboSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSelect.SelectedIndexChanged
        If Not Loading Then
            If comboSelect.SelectedIndex <> OldSelectIndex Then
                OldSelectIndex = comboSelect.SelectedIndex
                My.Settings.TransactionSelectIndex = comboSelect.SelectedIndex
                My.Settings.Save()
                If Not OldSelectIndex = 0 Then
                    lvTransactions.SelectedItems.Clear()
                    If OldSelectIndex <> 1 Then
                        If lvTransactions.Items.Count <> 0 Then

                            For i As Integer = 0 To lvTransactions.Items.Count - 1
                                Dim selectThis As Boolean = False

                                Dim TransactionType As String = lvTransactions.Items(i).Text
                                Dim mType As String = lvTransactions.Items(i).SubItems(6).Text

                                Select Case OldSelectIndex
                                    Case 2
                                        ' All
                                        selectThis = True
                                    Case 3
                                        ' All Invoices
                                        If TransactionType = "Sales Invoice" Then
                                            selectThis = True
                                        End If
                                    Case 4
                                        ' Transactions not created through Sage50
                                        If lvTransactions.Items(i).SubItems(6).Text = "New" Then
                                            selectThis = True
                                        End If
                                    Case 5
                                        ' Last saved transactions
                                        If lvTransactions.Items(i).SubItems(6).Text = "Saved" Then
                                            selectThis = True
                                        End If
                                    Case 6
                                        ' Changed transactions
                                        If lvTransactions.Items(i).SubItems(6).Text = "Changed" Then
                                            selectThis = True
                                        End If
                                End Select

                                If selectThis Then
                                    lvTransactions.Items(i).Selected = True
                                End If
                            Next
                            ' Keeps the highlight visible even when the list loses focus, then
                            ' moves focus to the list.
                            lvTransactions.HideSelection = False
                            lvTransactions.Focus()

                        End If

                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
