' Computes, commits and cancels AvaTax sales tax for the Sage 50 transactions held in
' gblTransactions. ComputeTaxes opens the company's Btrieve files and builds one GetTaxRequest per
' selected transaction from its journal header and rows, plus customer, item, chart, company and
' employee lookups. It sends each request and writes the returned totals and status back into
' gblTransactions, calling formGetTax when they changed. CommitTaxes posts invoices and credit
' memos with totals that GetAmounts sums from journal rows and leaves in module fields, so
' gblSelectedNRecord must be set before each GetAmounts call. DeleteTransaction cancels one
' document by its code.
Imports Avalara.AvaTax.Adapter

Namespace AvaTax_for_Sage50
Module AvalaraFunctions
    ''' <summary>
    ''' AmountBeforeTax and TaxAmount are shared module state. GetAmounts zeroes and refills them
    ''' from journal rows, and CommitTaxes reads them right after each GetAmounts call to fill the
    ''' PostTax totals, so they only ever hold the last transaction summed.
    ''' </summary>
    Private AmountBeforeTax As Double = 0.0
    Private TaxAmount As Double = 0.0
    ''' <summary>
    ''' T1 first holds the start time in milliseconds, then is overwritten with the elapsed
    ''' milliseconds at the end of ComputeTaxes.
    ''' </summary>
    Private T1 As Double

    ''' <summary>
    ''' Returns a summary text, or an error text when nothing is selected or a company file cannot
    ''' be opened. Problems with a single transaction are shown in message boxes and skip that
    ''' transaction instead of ending the run. Amounts, tax, status, reference and messages are
    ''' written back into the gblTransactions entries.
    ''' </summary>
    Friend Function ComputeTaxes() As String

        If gblNTransactions = 0 Then
            Return "No transaction selected"
        Else
            Dim gblJrnlHdr As New PawCom2.Btrieve
            Dim JrnlHdr As New PawCom2.JrnlHdr
            Dim gblJrnlRow As New PawCom2.Btrieve
            Dim JrnlRow As New PawCom2.JrnlRow
            Dim gblCustomer As New PawCom2.Btrieve
            Dim CustomerData As New PawCom2.Customers
            Dim gblLineItem As New PawCom2.Btrieve
            Dim LineItem As New PawCom2.LineItems
            Dim gblChart As New PawCom2.Btrieve
            Dim Chart As New PawCom2.Chart
            Dim ptf As New PawCom2.PublicDefinitions.ptf
            Dim bts As New PawCom2.PublicDefinitions.bts
            Dim JrnlHdrStatus As Integer
            Dim JrnlRowStatus As Integer
            Dim CustomerStatus As Integer
            Dim ItemStatus As Integer
            Dim ChartStatus As Integer

            Dim i As Integer
            Dim TransactionCommitted As Boolean
            Dim Successes As Integer
            Dim Failures As Integer
            Dim Updates As Integer
            Dim ErrMsg As String
            Dim NewInvoiceNumber As String

            ' Ticks are 100-nanosecond units, so dividing by 10000 gives milliseconds; for
            ' example, 25,000,000 ticks become 2500.
            T1 = DateTime.UtcNow.Ticks / 10000

            JrnlHdrStatus = 0
            TransactionCommitted = False
            Successes = 0
            Failures = 0
            Updates = 0
            ErrMsg = ""
            NewInvoiceNumber = ""

            ' The five files are opened in a fixed order. Each failure branch closes only the
            ' files already opened, in reverse order, before returning the error text with its
            ' status code.
            JrnlHdrStatus = gblJrnlHdr.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, 0)
            If (JrnlHdrStatus <> bts.OK) Then
                ErrMsg = "Could not access Sage50 company JrnlHdr file.  Computation aborted." & vbCrLf & "Status = " & JrnlHdrStatus
                gblJrnlHdr = Nothing
                Return ErrMsg
            End If
            JrnlRowStatus = gblJrnlRow.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, -2)
            If (JrnlRowStatus <> bts.OK) Then
                ErrMsg = "Could not access Sage50 company JrnlRow file.  Computation aborted." & vbCrLf & "Status = " & JrnlRowStatus
                gblJrnlRow = Nothing
                gblJrnlHdr.btClose()
                gblJrnlHdr = Nothing
                Return ErrMsg
            End If
            CustomerStatus = gblCustomer.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
            If (CustomerStatus <> bts.OK) Then
                ErrMsg = "Could not access Sage50 company Customer file.  Computation aborted." & vbCrLf & "Status = " & CustomerStatus
                gblCustomer = Nothing
                gblJrnlRow.btClose()
                gblJrnlRow = Nothing
                gblJrnlHdr.btClose()
                gblJrnlHdr = Nothing
                Return ErrMsg
            End If
            ItemStatus = gblLineItem.btOpen(gblSage50CompanyPath & "\" & ptf.LineItem, -2)
            If (ItemStatus <> bts.OK) Then
                ErrMsg = "Could not access Sage50 company LineItem file.  Computation aborted." & vbCrLf & "Status = " & ItemStatus
                gblLineItem = Nothing
                gblCustomer.btClose()
                gblCustomer = Nothing
                gblJrnlRow.btClose()
                gblJrnlRow = Nothing
                gblJrnlHdr.btClose()
                gblJrnlHdr = Nothing
                Return ErrMsg
            End If
            ChartStatus = gblChart.btOpen(gblSage50CompanyPath & "\" & ptf.Chart, -2)
            If (ChartStatus <> bts.OK) Then
                ErrMsg = "Could not access Sage50 company Chart file.  Computation aborted." & vbCrLf & "Status = " & ChartStatus
                gblChart = Nothing
                gblLineItem.btClose()
                gblLineItem = Nothing
                gblCustomer.btClose()
                gblCustomer = Nothing
                gblJrnlRow.btClose()
                gblJrnlRow = Nothing
                gblJrnlHdr.btClose()
                gblJrnlHdr = Nothing
                Return ErrMsg
            End If

            ' The loop reads record fields such as JrnlHdr.Amount straight after a read on the
            ' matching Btrieve file, so each record is tied to its file through ThreadIndex here,
            ' after btOpen and before the first read.
            JrnlHdr.Initialize(gblJrnlHdr.ThreadIndex)
            JrnlRow.Initialize(gblJrnlRow.ThreadIndex)
            CustomerData.Initialize(gblCustomer.ThreadIndex)
            LineItem.Initialize(gblLineItem.ThreadIndex)
            Chart.Initialize(gblChart.ThreadIndex)

            ' Loads gblShipOptions, which the ship-option lookup in the row loop scans, so it has
            ' to run before the loop.
            ReadXMLShipOptions()

            ' Each successful result appends its TotalTax, so two transactions taxed 7.5 and 3.2
            ' leave "GetTaxResult.TotalTax: 7.5 3.2".
            gblStatusText = "GetTaxResult.TotalTax:"
            For i = 0 To gblNTransactions - 1
                ' A new request for each transaction keeps the Lines of one transaction out of the
                ' next.
                Dim GetTaxRequest As New TaxService.GetTaxRequest

                Dim NRecord As Integer = gblTransactions(i).NRecord
                ' The header is found by its NRecord key. A miss shows a message and skips the
                ' transaction without counting it as a failure.
                gblJrnlHdr.SetKeyInt32(NRecord, 0)
                JrnlHdrStatus = gblJrnlHdr.btGetEqual(1, 0)
                If (JrnlHdrStatus <> bts.OK) Then
                    MsgBox("Could not find Sage50 record for transaction " & gblTransactions(i).Customer & " - " & gblTransactions(i).Reference & vbCrLf & "Transaction not processed." & vbCrLf & _
                           "Status = " & JrnlHdrStatus)
                    Continue For
                End If

                'Transactions which have already been reconciled have a total of 0.00; must not reprocess these
                If (JrnlHdr.Amount = 0.0) And (gblTransactions(i).Status <> "Changed") Then
                    ' Skipped transactions count as neither successes nor failures in the summary.
                    Continue For
                End If

                'This is a hack to add reference numbers to transactions which don't have any
                'Doesn't do it properly, doesn't update list boxes on form, blah, blah
                'The rules used are those from Taxes.Post in Sage50 START
                If JrnlHdr.Reference = "" Then
                    ' A missing reference gets the next invoice number, which is saved to the
                    ' header with btUpdate before the request is built, so the DocCode below uses
                    ' the new reference. If generating or saving the number fails, the transaction
                    ' is skipped.
                    NewInvoiceNumber = NextInvoiceNumber()
                    If (NewInvoiceNumber = "") Then
                        MsgBox("Could not generate next reference number.")
                        Continue For
                    Else
                        JrnlHdr.Reference = NewInvoiceNumber
                        JrnlHdrStatus = gblJrnlHdr.btUpdate(1, 0)
                        If (JrnlHdrStatus <> bts.OK) Then
                            MsgBox("Could not update transaction reference number.  Status = " & JrnlHdrStatus)
                            Continue For
                        Else
                            gblTransactions(i).Reference = NewInvoiceNumber
                        End If
                    End If
                End If

                Dim originAddress As New AddressService.Address
                ' The origin is reloaded from the company record for every transaction.
                LoadShipFromAddress(originAddress)
                GetTaxRequest.OriginAddress = originAddress

                Dim destinationAddress = New AddressService.Address
                If (JrnlHdr.JournalID = 1) Then
                    'Correct for AvaTax but not sufficient for other systems
                    destinationAddress.Line1 = JrnlHdr.Name
                    ' Journal 1 takes the bill-to name and address from the header, and every
                    ' other journal takes the ship-to fields. The name goes into Line1 in both
                    ' cases, so the street lines move down to Line2 and Line3.
                    destinationAddress.Line2 = JrnlHdr.Address1
                    destinationAddress.Line3 = JrnlHdr.Address2
                    destinationAddress.City = JrnlHdr.City
                    destinationAddress.Region = JrnlHdr.State
                    destinationAddress.PostalCode = JrnlHdr.Zipcode
                    destinationAddress.Country = JrnlHdr.Country
                Else
                    destinationAddress.Line1 = JrnlHdr.ShipToName
                    destinationAddress.Line2 = JrnlHdr.ShipToAddress1
                    destinationAddress.Line3 = JrnlHdr.ShipToAddress2
                    destinationAddress.City = JrnlHdr.ShipToCity
                    destinationAddress.Region = JrnlHdr.ShipToState
                    destinationAddress.PostalCode = JrnlHdr.ShipToZipcode
                    destinationAddress.Country = JrnlHdr.ShipToCountry
                End If
                GetTaxRequest.DestinationAddress = destinationAddress

                ' The key is built from NRecord plus the value 1, and the read returns the first
                ' row at or after it. The loop then walks rows with btGetNext and ends at the
                ' first failed read or at a row belonging to another NRecord.
                gblJrnlRow.SetKeyInt32(NRecord, 0)
                gblJrnlRow.SetKeyInt16(1, 4)
                JrnlRowStatus = gblJrnlRow.btGetGreaterThanOrEqual(1, 0)
                Dim LineCount As Short = 0
                Dim NRecordOfOtherTransaction = 0
                Dim EOF = False
                Do Until (EOF = True)
                    If (JrnlRowStatus = bts.OK) And (JrnlRow.NRecord = NRecord) Then
                        ' Only rows with a nonzero LineNo and TrxType 0 or 6 become request lines.
                        ' Line numbers count from 1 among the kept rows only, so rows passed over
                        ' leave no gaps in Line.No.
                        If (JrnlRow.LineNo <> 0) And ((JrnlRow.TrxType = 0) Or (JrnlRow.TrxType = 6)) Then
                            Dim Line As New TaxService.Line
                            LineCount = LineCount + 1
                            Line.No = LineCount.ToString
                            Dim ItemNRecord As Integer = JrnlRow.ItemIndex
                            ' An ItemIndex of 0, or an item that cannot be read, gives an empty
                            ' ItemCode. That empty code is also what the item tax code lookup
                            ' further down matches against.
                            If (ItemNRecord = 0) Then
                                Line.ItemCode = ""
                            Else
                                gblLineItem.SetKeyInt32(ItemNRecord, 0)
                                ItemStatus = gblLineItem.btGetEqual(2, 0)
                                If (ItemStatus = bts.OK) Then
                                    Line.ItemCode = LineItem.ItemID
                                Else
                                    Line.ItemCode = ""
                                End If
                            End If
                            'Modified in v1.0.0.6 to store extended price in case of invoices in Pro version of Sage50
                            If (JrnlRow.JournalID = 11) Then
                                'I'm sure this looks weird; however it's necessary because the number stored
                                'in Amount for line items DOES change when Product Lookup button is clicked on
                                'in the Adjust Invoice form.  The number stored in Extension does NOT.  The problem
                                'is that we don't know for sure which is stored in Extension for POS transactions,
                                'which can also be suspended.  Therefore ensure we're using Amount for both
                                'Quantity and Amount and only use Extension as a fall back.
                                If JrnlRow.TrxType = 6 Then
                                    ' Rows of TrxType 6 always go out with quantity 1, whatever
                                    ' the row holds.
                                    Line.Qty = 1
                                Else
                                    Line.Qty = JrnlRow.QuantityOrdered
                                End If
                                ' For journal 11 the amount source depends on PTVersion: 19.0 and
                                ' later use Amount, and earlier versions use Extension. Either way
                                ' the sign is flipped, so a stored -50.00 is sent as 50.00.
                                If PTVersion >= 19.0 Then
                                    Line.Amount = -JrnlRow.Amount
                                Else
                                    Line.Amount = -JrnlRow.Extension
                                End If
                            Else
                                ' Other journals take Quantity rather than QuantityOrdered, and
                                ' always take Amount.
                                If JrnlRow.TrxType = 6 Then
                                    Line.Qty = 1
                                Else
                                    Line.Qty = JrnlRow.Quantity
                                End If
                                Line.Amount = -JrnlRow.Amount
                            End If
                            ' Quantity is forced non-negative, so -3 becomes 3, while Amount keeps
                            ' the sign produced above.
                            If Line.Qty < 0 Then Line.Qty = -Line.Qty
                            ' The revenue account comes from the chart record for AccountIndex; an
                            ' index of 0 or a failed read leaves it empty.
                            If (JrnlRow.AccountIndex = 0) Then
                                Line.RevAcct = ""
                            Else
                                gblChart.SetKeyInt32(JrnlRow.AccountIndex, 0)
                                ChartStatus = gblChart.btGetEqual(3, 0)
                                If (ChartStatus = bts.OK) Then
                                    Line.RevAcct = Chart.AccountID
                                Else
                                    Line.RevAcct = ""
                                End If
                            End If
                            ' Tax code choice, first match wins. A TaxType from 1 to 24 gives
                            ' "NT". Otherwise a TrxType 6 row defaults to "FR" and takes the code
                            ' of the first ship option whose ShipMethod equals the header's
                            ' ShipVia. Any other row defaults to "O0000000" and takes the code of
                            ' the first item tax code entry with the same ItemID.
                            If (JrnlRow.TaxType > 0) And (JrnlRow.TaxType < 25) Then
                                Line.TaxCode = "NT"
                            ElseIf JrnlRow.TrxType = 6 Then
                                Line.TaxCode = "FR"
                                ' Only indexes 0 to 9 are scanned, so gblShipOptions must have at
                                ' least ten entries.
                                For ii = 0 To 9
                                    If (gblShipOptions(ii).ShipMethod = JrnlHdr.ShipVia) Then
                                        Line.TaxCode = gblShipOptions(ii).TaxCode
                                        Exit For
                                    End If
                                Next
                            Else
                                Line.TaxCode = "O0000000"
                                For ii = 0 To gblNumberOfItemTaxCodeRecords - 1
                                    If (gblItemTaxCodes(ii).ItemID = Line.ItemCode) Then
                                        Line.TaxCode = gblItemTaxCodes(ii).TaxCode
                                        Exit For
                                    End If
                                Next
                            End If

                            'Save the transaction number of the other transaction if this is a credit memo
                            If (JrnlRow.OtherNRecord <> 0) Then
                                ' If several rows carry an OtherNRecord, the last nonzero one seen
                                ' is kept; it later supplies the document date of a credit memo.
                                NRecordOfOtherTransaction = JrnlRow.OtherNRecord
                            End If

                            Line.Description = JrnlRow.Description

                            GetTaxRequest.Lines.Add(Line)
                        End If
                        ' The cursor advances for every row of this transaction, whether or not
                        ' the row became a line.
                        JrnlRowStatus = gblJrnlRow.btGetNext(1, 0)
                    Else
                        EOF = True
                    End If
                Loop

                Dim CustomerID As String = ""
                Dim ResaleNumber As String = ""

                ' The customer is looked up by the header's IDNumber. On failure CustomerID and
                ' ResaleNumber stay empty, so the DocCode becomes ":" followed by the reference.
                gblCustomer.SetKeyInt32(JrnlHdr.IDNumber, 0)
                CustomerStatus = gblCustomer.btGetEqual(4, 0)
                If (CustomerStatus = bts.OK) Then
                    CustomerID = CustomerData.CustomerID
                    ResaleNumber = CustomerData.ResaleNumber
                End If

                With GetTaxRequest
                    .CompanyCode = gblSage50CompanyCode
                    ' For example, customer "ABC" and reference "1001" give DocCode "ABC:1001".
                    .DocCode = CustomerID & ":" & JrnlHdr.Reference
                    Select Case gblTransactions(i).Type
                        Case "Sales Credit Memo"
                            ' A nonzero NRecordOfOtherTransaction counts as True, so a credit memo
                            ' linked to another transaction takes that transaction's date from
                            ' GetTrxDate. Otherwise, and for every other type, the listed TrxDate
                            ' text is converted, and Convert.ToDateTime throws if it cannot parse
                            ' it.
                            If NRecordOfOtherTransaction Then
                                .DocDate = GetTrxDate(NRecordOfOtherTransaction)
                            Else
                                .DocDate = Convert.ToDateTime(gblTransactions(i).TrxDate)
                            End If
                        Case Else
                            .DocDate = Convert.ToDateTime(gblTransactions(i).TrxDate)
                    End Select
                    If ((gblTransactions(i).Type = "Sales Invoice" Or gblTransactions(i).Type = "Sales from Proposal" Or gblTransactions(i).Type = "Sales Credit Memo" Or gblTransactions(i).Type = "Receipt") And _
                        (gblTransactions(i).Status <> "No number" And gblTransactions(i).Status <> "Unposted")) Then
                        ' The request is a SalesInvoice only when the type is one of the four
                        ' listed and the status is neither "No number" nor "Unposted". Every other
                        ' case, including any unlisted type, is sent as a SalesOrder.
                        .DocType = TaxService.DocumentType.SalesInvoice
                    Else
                        .DocType = TaxService.DocumentType.SalesOrder
                    End If
                    .Discount = 0.0
                    .ExemptionNo = ResaleNumber
                    .DetailLevel = TaxService.DetailLevel.Tax
                    .CustomerCode = CustomerID
                    .CustomerUsageType = ""
                    ' The usage type comes from the first gblCustomers entry whose CustomerID
                    ' matches; no match leaves it empty.
                    If (gblNumberOfCustomerRecords > 0) Then
                        For ii = 0 To gblNumberOfCustomerRecords - 1
                            If (CustomerID = gblCustomers(ii).CustomerID) Then
                                .CustomerUsageType = gblCustomers(ii).EntityUseCode
                                Exit For
                            End If
                        Next
                    End If
                    .SalespersonCode = GetSalesRep(JrnlHdr.SalesRepIndex)
                    .PurchaseOrderNo = gblTransactions(i).CustomerPO
                    .LocationCode = ""
                    'Note change to Sage50; Committed flag removed.
                    If (gblTransactions(i).Status2 = "Committed") Then
                        ' TransactionCommitted is recomputed for each transaction from Status2. It
                        ' both sets the request's Commit flag and decides below whether the
                        ' request is sent at all.
                        TransactionCommitted = True
                    Else
                        TransactionCommitted = False
                    End If
                    .Commit = TransactionCommitted
                End With

                ' Committed transactions are never sent, so they count as neither success nor
                ' failure, and Commit is False on every request that is actually sent.
                If TransactionCommitted = False Then
                    ' The tax shown before this call is kept so the comparison after a success can
                    ' tell whether Sage 50 needs updating.
                    gblTotalOriginalTax = gblTransactions(i).Tax

                    Dim taxSvc As New TaxService.TaxSvc()
                    formMain.SetConfig(taxSvc)
                    Dim taxResult As TaxService.GetTaxResult = Nothing
                    Try
                        ' An exception is shown and leaves taxResult as Nothing, which is counted
                        ' as a failure just below.
                        taxResult = taxSvc.GetTax(GetTaxRequest)
                    Catch ex As Exception
                        MsgBox("TaxSvc.GetTax failed:" + Chr(13) + Chr(10) + ex.Message)
                    End Try

                    If taxResult Is Nothing Then
                        Failures = Failures + 1
                    ElseIf taxResult.ResultCode.ToString() = "Success" Then
                        Successes = Successes + 1
                        Dim UpdateIsNeeded As Boolean = False

                        ' An update is needed when either the gross amount or the tax differs. For
                        ' example, TotalAmount 100 and TotalTax 7.5 give 107.5, so a stored amount
                        ' of 100 with tax 0 differs on both counts. The comparison is exact, with
                        ' no tolerance.
                        If (gblTransactions(i).Amount <> CDbl(taxResult.TotalAmount + taxResult.TotalTax) Or gblTotalOriginalTax <> CDbl(taxResult.TotalTax)) Then
                            UpdateIsNeeded = True
                        End If

                        ' The entry is overwritten with the service totals whether or not they
                        ' changed.
                        gblTransactions(i).Amount = CDbl(taxResult.TotalAmount + taxResult.TotalTax)
                        gblTransactions(i).Tax = CDbl(taxResult.TotalTax)
                        gblStatusText = gblStatusText & " " & taxResult.TotalTax

                        'Do not change the status of posted (Committed = False) transactions; these have already had tax committed.
                        'Unfortunately, there's no one-to-one correspondence between the Sage50 quote and tax statuses.
                        Dim taxStatus As String = taxResult.DocStatus.ToString()
                        ' Transactions whose status is neither "No number" nor "Unposted" become
                        ' "Saved" if they are one of the four sales types, and blank otherwise.
                        ' "No number" and "Unposted" keep their status. The DocStatus read from
                        ' the result is replaced in every case.
                        If ((gblTransactions(i).Status <> "No number") And (gblTransactions(i).Status <> "Unposted")) Then
                            Select Case gblTransactions(i).Type
                                Case "Sales Invoice", "Sales from Proposal", "Sales Credit Memo", "Receipt"
                                    taxStatus = "Saved"
                                Case Else
                                    taxStatus = ""
                            End Select
                        Else
                            taxStatus = gblTransactions(i).Status
                        End If
                        gblTransactions(i).Status = taxStatus

                        ' These globals are set for every successful result, and they are already
                        ' in place when UpdatePeachtreeTax is called below.
                        gblTotalTax = CDbl(taxResult.TotalTax)
                        gblSelectedNRecord = gblTransactions(i).NRecord
                        gblSelectedType = gblTransactions(i).Type

                        If (UpdateIsNeeded = True) Then
                            Dim formGetTax As New formGetTax
                            Updates = Updates + 1
                            ' A new formGetTax instance is created for each update and used only
                            ' for this call.
                            formGetTax.UpdatePeachtreeTax()
                        End If
                    Else
                        Failures = Failures + 1
                        ' A result other than Success builds one block of text for each service
                        ' message, shows it, and stores it on the transaction.
                        Dim msgs As Messages = taxResult.Messages
                        Dim msg As String = ""
                        msg = "Could not get tax."
                        For Each errorMessage As Message In msgs
                            msg = msg & vbCrLf & "Error name: " & errorMessage.Name
                            msg = msg & vbCrLf & "Severity:   " & errorMessage.Severity.ToString()
                            msg = msg & vbCrLf & "Summary:    " & errorMessage.Summary
                            msg = msg & vbCrLf & "Details:    " & errorMessage.Details
                            msg = msg & vbCrLf
                        Next
                        MsgBox(msg)
                        gblTransactions(i).Message = msg
                    End If
                End If
            Next

            T1 = DateTime.UtcNow.Ticks / 10000 - T1
            ErrMsg = Successes & " AvaTax transactions processed successfully."
            If (Failures <> 0) Then
                ErrMsg = ErrMsg & vbCrLf & Failures & " AvaTax transactions failed."
            End If
            ErrMsg = ErrMsg & vbCrLf & Updates & " Sage 50 transactions updated"
            ' CInt rounds the milliseconds before dividing, so 2345.6 ms becomes 2346 and is
            ' reported as 2.346 seconds.
            ErrMsg = ErrMsg & vbCrLf & "Operation took " & CInt(T1) / 1000.0 & " seconds."

            ' Files are closed in the reverse of their opening order, each after its record object
            ' is released.
            Chart = Nothing
            gblChart.btClose()
            gblChart = Nothing
            LineItem = Nothing
            gblLineItem.btClose()
            gblLineItem = Nothing
            CustomerData = Nothing
            gblCustomer.btClose()
            gblCustomer = Nothing
            JrnlRow = Nothing
            gblJrnlRow.btClose()
            gblJrnlRow = Nothing
            JrnlHdr = Nothing
            gblJrnlHdr.btClose()
            gblJrnlHdr = Nothing
            GC.Collect()
            Return ErrMsg
        End If

    End Function

    ''' <summary>
    ''' The caller's Address object is filled in place; ByVal passes the reference, so the caller
    ''' sees the changes. All fields are blanked first, so if the company file cannot be opened or
    ''' holds no record, the origin goes out with empty strings and no error is raised.
    ''' </summary>
    Private Sub LoadShipFromAddress(ByVal mAddress As AddressService.Address)

        'Get the ship from address and department from the company record.  No error checking required.
        Dim gblCompanyInfo As New PawCom2.Btrieve
        Dim CompanyRow As New PawCom2.CompanyInformation
        Dim ptf As New PawCom2.PublicDefinitions.ptf
        Dim bts As New PawCom2.PublicDefinitions.bts

        mAddress.Line1 = ""
        mAddress.Line2 = ""
        mAddress.Line3 = ""
        mAddress.City = ""
        mAddress.Region = ""
        mAddress.PostalCode = ""
        mAddress.Country = ""

        If (gblCompanyInfo.btOpen(gblSage50CompanyPath & "\" & ptf.CompanyInformation, -2) = bts.OK) Then
            CompanyRow.Initialize(gblCompanyInfo.ThreadIndex)
            ' Only the first record of the company file is read.
            If (gblCompanyInfo.btStepFirst(0) = bts.OK) Then
                mAddress.Line1 = CompanyRow.CompanyName
                mAddress.Line2 = CompanyRow.Address1
                mAddress.Line3 = CompanyRow.Address2
                mAddress.City = CompanyRow.City
                mAddress.Region = CompanyRow.State
                mAddress.PostalCode = CompanyRow.Zipcode
                mAddress.Country = CompanyRow.Country
            End If
            CompanyRow = Nothing
            gblCompanyInfo.btClose()
        End If
        gblCompanyInfo = Nothing
    End Sub

    ''' <summary>
    ''' Maps an employee index to its EmployeeID, opening and closing the employee file on each
    ''' call. An index of 0, an open failure or a missing record all return an empty string, so the
    ''' request then carries no salesperson code.
    ''' </summary>
    Private Function GetSalesRep(ByVal EmployeeIndex As Integer) As String

        'Get the sales rep from the Employee record.  If one can not be retrieved, it never will be.
        'Suppress non-existent record errors.
        If (EmployeeIndex = 0) Then
            Return ""
        Else
            Dim gblEmployee As New PawCom2.Btrieve
            Dim Employee As New PawCom2.Employees
            Dim ptf As New PawCom2.PublicDefinitions.ptf
            Dim bts As New PawCom2.PublicDefinitions.bts
            Dim EmployeeStatus As Integer
            Dim EmployeeID As String = ""

            EmployeeStatus = gblEmployee.btOpen(gblSage50CompanyPath & "\" & ptf.Employee, -2)
            If (EmployeeStatus = bts.OK) Then
                Employee.Initialize(gblEmployee.ThreadIndex)
                gblEmployee.SetKeyInt32(EmployeeIndex, 0)
                EmployeeStatus = gblEmployee.btGetEqual(4, 0)
                If (EmployeeStatus = bts.OK) Then
                    EmployeeID = Employee.EmployeeID
                End If
                Employee = Nothing
                gblEmployee.btClose()
            End If
            gblEmployee = Nothing
            Return EmployeeID
        End If

    End Function

    ''' <summary>
    ''' The CancelCode depends on gblDevelopmentMode and Committed. The document is always
    ''' cancelled as a SalesInvoice under gblSage50CompanyCode.
    ''' </summary>
    Friend Function DeleteTransaction(ByVal DocCode As String, ByVal Committed As Boolean) As Boolean
        'Remove the specified document from AvaTax.  First delete the computed tax amounts and then, if the
        'transaction has been committed, remove the document code from the AvaTax database.

        Dim CancelTaxRequest As New TaxService.CancelTaxRequest

        Dim taxSvc As New TaxService.TaxSvc()
        Dim cancelTaxResult As TaxService.CancelTaxResult
        Dim Success As Boolean = False

        ' Only development mode with an uncommitted document uses DocDeleted on the first call;
        ' production mode, and any committed document, is voided first.
        If (gblDevelopmentMode = True And Committed = False) Then
            'Always cancel the tax if in Development Mode
            CancelTaxRequest.CancelCode = TaxService.CancelCode.DocDeleted
        Else
            'Never cancel the tax if in Production Mode
            CancelTaxRequest.CancelCode = TaxService.CancelCode.DocVoided
        End If

        ' The request always names the SalesInvoice type under the configured company, whatever
        ' type ComputeTaxes chose when the document was sent.
        CancelTaxRequest.CompanyCode = gblSage50CompanyCode
        CancelTaxRequest.DocType = TaxService.DocumentType.SalesInvoice
        CancelTaxRequest.DocCode = DocCode

        formMain.SetConfig(taxSvc)
        Try
            cancelTaxResult = taxSvc.CancelTax(CancelTaxRequest)
            ' The second CancelTax call, which deletes the document the first one voided, happens
            ' only in development mode, only after a first success, and only for committed
            ' documents. The result returned is that of the last call made.
            If ((cancelTaxResult.ResultCode.ToString() = "Success") And (gblDevelopmentMode = True)) Then
                If (Committed = True) Then
                    CancelTaxRequest.CancelCode = TaxService.CancelCode.DocDeleted
                    cancelTaxResult = taxSvc.CancelTax(CancelTaxRequest)
                End If
            End If
            ' If either CancelTax call throws, the exception is shown and Success stays False.
            If (cancelTaxResult.ResultCode.ToString() = "Success") Then
                Success = True
            Else
                Success = False
                Dim msgs As Messages = cancelTaxResult.Messages
                Dim msg As String = ""
                msg = "Could not remove committed transaction."
                For Each errorMessage As Message In msgs
                    msg = msg & vbCrLf & "Error name: " & errorMessage.Name
                    msg = msg & vbCrLf & "Severity:   " & errorMessage.Severity.ToString()
                    msg = msg & vbCrLf & "Summary:    " & errorMessage.Summary
                    msg = msg & vbCrLf & "Details:    " & errorMessage.Details
                    msg = msg & vbCrLf
                Next
                MsgBox(msg)
            End If
        Catch ex As Exception
            MsgBox("TaxSvc.CancelTax failed:" + Chr(13) + Chr(10) + ex.Message)
        End Try

        taxSvc = Nothing
        CancelTaxRequest = Nothing

        Return Success

    End Function

    ''' <summary>
    ''' Posts and commits tax for every listed "Sales Invoice" and "Sales Credit Memo" entry; other
    ''' types are skipped with no message and no count. Each post sends the DocCode and TrxDate
    ''' stored on the entry, with totals summed fresh from the journal rows. The run ends with one
    ''' summary box of commits and failures.
    ''' </summary>
    Friend Sub CommitTaxes()
        'Process all transactions selected on the list box.
        'Only invoices and credit memos are committed; purchases, orders, and quotes are not.
        Dim PostsSucceeded As Integer = 0
        ' The counters cover only the two posted types and feed the final summary message.
        Dim PostsFailed As Integer = 0
        Dim CriticalErrorFound As Boolean = False
        Dim ErrMessage As String = ""

        For i = 0 To gblNTransactions - 1
            Select Case gblTransactions(i).Type
                Case "Sales Invoice", "Sales Credit Memo"
                    Dim PostTaxRequest As New TaxService.PostTaxRequest
                    PostTaxRequest.CompanyCode = gblSage50CompanyCode
                    Select Case gblTransactions(i).DocType
                        Case "ReturnInvoice"
                            PostTaxRequest.DocType = TaxService.DocumentType.ReturnInvoice
                        Case "SalesInvoice"
                            PostTaxRequest.DocType = TaxService.DocumentType.SalesInvoice
                        Case "SalesOrder"
                            PostTaxRequest.DocType = TaxService.DocumentType.SalesOrder
                        Case Else
                            PostTaxRequest.DocType = TaxService.DocumentType.Any
                    End Select
                    ' Both branches set SalesInvoice, so the DocType chosen by the Select above is
                    ' replaced and every post request is sent as SalesInvoice.
                    If (gblTransactions(i).Type = "Sales Invoice") Then
                        PostTaxRequest.DocType = TaxService.DocumentType.SalesInvoice
                    Else
                        PostTaxRequest.DocType = TaxService.DocumentType.SalesInvoice
                    End If
                    PostTaxRequest.DocCode = gblTransactions(i).DocCode
                    PostTaxRequest.DocDate = gblTransactions(i).TrxDate
                    ' gblSelectedNRecord must be set before GetAmounts, which reads it to find the
                    ' rows. The two totals GetAmounts leaves in the module fields are copied
                    ' straight into the request.
                    gblSelectedNRecord = gblTransactions(i).NRecord
                    GetAmounts()
                    PostTaxRequest.TotalAmount = AmountBeforeTax
                    PostTaxRequest.TotalTax = TaxAmount
                    ' NewDocCode equals DocCode, so the document keeps its code when committed.
                    PostTaxRequest.NewDocCode = PostTaxRequest.DocCode
                    PostTaxRequest.Commit = True

                    Dim taxSvc As New TaxService.TaxSvc()
                    formMain.SetConfig(taxSvc)
                    Dim postTaxResult As TaxService.PostTaxResult
                    Try
                        postTaxResult = taxSvc.PostTax(PostTaxRequest)
                        If (postTaxResult.ResultCode.ToString() = "Success") Then
                            PostsSucceeded = PostsSucceeded + 1
                            ' Status and Status2 both become "Committed", which makes ComputeTaxes
                            ' skip this transaction from then on.
                            gblTransactions(i).Status = "Committed"
                            gblTransactions(i).Status2 = gblTransactions(i).Status
                        Else
                            ' The flag is reset for each failed post, so one transaction's error
                            ' severity does not carry into the next.
                            CriticalErrorFound = False
                            Dim msgs As Messages = postTaxResult.Messages
                            Dim msg As String = ""
                            msg = "Could not commit tax."
                            For Each errorMessage As Message In msgs
                                If errorMessage.Severity = SeverityLevel.Error Then
                                    CriticalErrorFound = True
                                End If
                                msg = msg & vbCrLf & "Error name: " & errorMessage.Name
                                msg = msg & vbCrLf & "Severity:   " & errorMessage.Severity.ToString()
                                msg = msg & vbCrLf & "Summary:    " & errorMessage.Summary
                                msg = msg & vbCrLf & "Details:    " & errorMessage.Details
                                msg = msg & vbCrLf & "DocType:    " & CInt(PostTaxRequest.DocType)
                            Next
                            If CriticalErrorFound = True Then
                                'This appears to indicate a transaction has already been committed
                                '11.0.10.0; new setting does not seem to change database entry 
                                PostsFailed = PostsFailed + 1
                            Else
                                ' A failed result whose messages contain no Error severity still
                                ' counts as a success, although its messages are shown and stored.
                                ' For example, a result with only warnings adds to PostsSucceeded.
                                PostsSucceeded = PostsSucceeded + 1
                            End If
                            MsgBox(msg)
                            gblTransactions(i).Message = msg
                        End If
                    Catch ex As Exception
                        ' An exception counts as a failure and leaves the entry's Status
                        ' unchanged.
                        PostsFailed = PostsFailed + 1
                        MsgBox("TaxSvc.PostTax failed:" + Chr(13) + Chr(10) + ex.Message)
                    End Try
            End Select
        Next

        ErrMessage = PostsSucceeded & " AvaTax transactions committed successfully."
        If (PostsFailed <> 0) Then
            ErrMessage = ErrMessage & vbCrLf & PostsFailed & " AvaTax transactions failed to commit."
        End If
        MsgBox(ErrMessage)

    End Sub

    ''' <summary>
    ''' Sums the rows of gblSelectedNRecord into AmountBeforeTax and TaxAmount, flipping the sign of
    ''' each stored amount. Rows with a nonzero LineNo and TrxType 0 or 6 go into the pre-tax total,
    ''' TrxType 5 rows go into the tax, and all other rows are ignored. For example, rows of -100
    ''' and -20 with type 0 and -9.6 with type 5 give 120 and 9.6.
    ''' </summary>
    Private Sub GetAmounts()
        'Get the amounts of the selected transaction for use in the next step

        'Get the order details
        Dim gblJrnlRow As New PawCom2.Btrieve
        Dim JrnlRow As New PawCom2.JrnlRow
        Dim ptf As New PawCom2.PublicDefinitions.ptf
        Dim bts As New PawCom2.PublicDefinitions.bts
        Dim JrnlRowStatus As Integer

        ' Both totals are zeroed first, so a failed open leaves 0.0 in each, and CommitTaxes then
        ' posts those zeros.
        AmountBeforeTax = 0.0
        TaxAmount = 0.0

        JrnlRowStatus = gblJrnlRow.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, 0)
        If (JrnlRowStatus = bts.OK) Then
            JrnlRow.Initialize(gblJrnlRow.ThreadIndex)
        Else
            WarningMsgBox("Could not open JrnlRow data.  Status = " & JrnlRowStatus)
            gblJrnlRow = Nothing
            Exit Sub
        End If

        gblJrnlRow.SetKeyInt32(gblSelectedNRecord, 0)
        ' Reads with key 0 from the first row at or after gblSelectedNRecord, unlike the key 1
        ' walk in ComputeTaxes. The loop stops at the first failed read or at a row of a different
        ' NRecord.
        JrnlRowStatus = gblJrnlRow.btGetGreaterThanOrEqual(0, 0)
        Dim EOF As Boolean = False
        Do Until (EOF = True)
            If (JrnlRowStatus = bts.OK) And (JrnlRow.NRecord = gblSelectedNRecord) Then
                If (JrnlRow.LineNo <> 0) And ((JrnlRow.TrxType = 0) Or (JrnlRow.TrxType = 6)) Then
                    AmountBeforeTax = AmountBeforeTax - JrnlRow.Amount
                ElseIf (JrnlRow.TrxType = 5) Then
                    TaxAmount = TaxAmount - JrnlRow.Amount
                End If
                JrnlRowStatus = gblJrnlRow.btGetNext(0, 0)
            Else
                EOF = True
            End If
        Loop

        gblJrnlRow.btClose()
        gblJrnlRow = Nothing
        JrnlRow = Nothing

    End Sub

End Module
End Namespace
