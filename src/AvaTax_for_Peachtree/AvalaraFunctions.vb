' Computes, commits and cancels sales tax for selected accounting transactions through the AvaTax
' adapter, reading the company's Btrieve data files. ComputeTaxes walks the global gblTransactions
' array and builds one GetTaxRequest per transaction from its journal header, its journal rows,
' and the customer, item and account records; it calls LoadShipFromAddress and GetSalesRep for the
' origin address and salesperson, and writes successful results back into the array. CommitTaxes
' posts totals that GetAmounts hands back through two module-level fields, so GetAmounts must run
' right before each post request is filled. DeleteTransaction voids or deletes one document by its
' code. Every service object is configured by formMain.SetConfig before use.
Namespace AvaTax_for_Peachtree
Module AvalaraFunctions
    ''' <summary>
    ''' Running totals filled by GetAmounts and read by CommitTaxes right after it returns; both are
    ''' reset to zero at the start of each GetAmounts call, so they only ever hold the last
    ''' transaction summed.
    ''' </summary>
    Dim AmountBeforeTax As Double = 0
    Dim TaxAmount As Double = 0

    ''' <summary>
    ''' Returns a summary text. Nothing selected, or a data file that can't be opened, gives an
    ''' early message. Otherwise the text holds counts of successful and failed tax calls and of
    ''' transactions rewritten. For example, five selected transactions with three successes, one
    ''' failure and one already committed report 3 processed and 1 failed. Committed transactions
    ''' are never sent and are counted nowhere.
    ''' </summary>
    Friend Function ComputeTaxes() As String
        If gblNTransactions = 0 Then
            Return "No transaction selected"
        End If

        Dim BtJ As New Btrieve
        Dim JrnlHdr As New JrnlHdr
        Dim BtJR As New Btrieve
        Dim JrnlRow As New JrnlRow
        Dim BtC As New Btrieve
        Dim Customer As New Customers
        Dim BtL As New Btrieve
        Dim LineItem As New LineItems
        Dim BtA As New Btrieve
        Dim Account As New Chart
        Dim ptf As New ptf
        Dim bts As New bts
        Dim status As Integer = 0
        Dim goodTransaction As Boolean = False
        Dim ErrCount As Integer = 0
        Dim PostedCount As Integer = 0
        Dim updateCount As Integer = 0

        Dim statusText As String = ""
        Dim NewReferenceNumber As String = ""

        ' Files are opened in a fixed order. Each failure path below closes, in reverse order,
        ' only the files already opened, and then returns the status text.
        status = BtJ.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, 0)
        If status <> bts.OK Then
            statusText = "Could not access Sage50 company JrnlHdr file.  Computation aborted." &
                vbCrLf & "Status = " & status
            BtJ = Nothing
            Return statusText
        End If
        JrnlHdr.Initialize(BtJ.ThreadIndex)
        status = BtJR.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, -2)
        If status <> bts.OK Then
            statusText = "Could not access Sage50 company JrnlRow file.  Computation aborted." &
                vbCrLf & "Status = " & status
            BtJR = Nothing
            BtJ.btClose()
            BtJ = Nothing
            Return statusText
        End If
        JrnlRow.Initialize(BtJR.ThreadIndex)

        status = BtC.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
        If status <> bts.OK Then
            statusText = "Could not access Sage50 company Customer file.  Computation aborted." &
                vbCrLf & "Status = " & status
            BtC = Nothing
            BtJR.btClose()
            BtJR = Nothing
            BtJ.btClose()
            BtJ = Nothing
            Return statusText
        End If
        Customer.Initialize(BtC.ThreadIndex)

        status = BtL.btOpen(gblSage50CompanyPath & "\" & ptf.LineItem, -2)
        If status <> bts.OK Then
            statusText = "Could not access Sage50 company LineItem file.  Computation aborted." &
                vbCrLf & "Status = " & status
            BtL = Nothing
            BtC.btClose()
            BtC = Nothing
            BtJR.btClose()
            BtJR = Nothing
            BtJ.btClose()
            BtJ = Nothing
            Return statusText
        End If
        LineItem.Initialize(BtL.ThreadIndex)

        status = BtA.btOpen(gblSage50CompanyPath & "\" & ptf.Chart, -2)
        If status <> bts.OK Then
            statusText = "Could not access Sage50 company Chart file.  Computation aborted." &
                vbCrLf & "Status = " & status
            BtA = Nothing
            BtL.btClose()
            BtL = Nothing
            BtC.btClose()
            BtC = Nothing
            BtJR.btClose()
            BtJR = Nothing
            BtJ.btClose()
            BtJ = Nothing
            Return statusText
        End If
        Account.Initialize(BtA.ThreadIndex)

        'Reads the ship options to gblShipOptions array
        ReadXMLShipOptions()

        ' gblShipOptions, loaded just above, is searched for freight tax codes inside the loop at
        ' indexes 0 through 9, so the array needs at least ten entries. gblStatusText starts with
        ' this label and gets each successful TotalTax appended after a space, e.g.
        ' "GetTaxResult.TotalTax: 7.5 3".
        gblStatusText = "GetTaxResult.TotalTax:"

        Dim nr = 0
        ' Each selected transaction is found by its record number. A missing header shows a
        ' message and moves on to the next transaction without changing any count.
        For i = 0 To gblNTransactions - 1
            Dim TaxRequest As New Avalara.AvaTax.Adapter.TaxService.GetTaxRequest
            nr = gblTransactions(i).NRecord
            BtJ.SetKeyInt32(nr, 0)
            status = BtJ.btGetEqual(1, 0)
            If status <> bts.OK Then
                MsgBox("Could not find Sage50 record for transaction " &
                       gblTransactions(i).Customer & " - " & gblTransactions(i).Reference &
                       vbCrLf & "Transaction not processed." &
                       vbCrLf & "Status = " & status)
            Else
                ' Headers with a zero amount are skipped unless the transaction's status is
                ' "Changed". Skipped transactions are neither sent nor counted.
                If Not (JrnlHdr.Amount = 0 And gblTransactions(i).Status <> "Changed") Then
                    'Give transaction a next invoice number if it doesn't have one.
                    If JrnlHdr.Reference = "" Then
                        ' An empty reference gets the next invoice number. It is written to the
                        ' header record and to the in-memory transaction before the request is
                        ' built, because DocCode below is made from it. If numbering or the update
                        ' fails, the transaction is skipped.
                        NewReferenceNumber = NextInvoiceNumber()
                        If NewReferenceNumber = "" Then
                            MsgBox("Could not generate next reference number.")
                            Continue For
                        End If
                        JrnlHdr.Reference = NewReferenceNumber
                        status = BtJ.btUpdate(1, 0)
                        If status <> bts.OK Then
                            MsgBox("Could not update transaction reference number.  Status = " & status)
                            Continue For
                        End If
                        gblTransactions(i).Reference = NewReferenceNumber

                    End If

                    'Load origin address in TaxRequest from CompanyInformation
                    Dim origAddress As New Avalara.AvaTax.Adapter.AddressService.Address
                    ' The origin address is reread from the company information file for each
                    ' transaction.
                    LoadShipFromAddress(origAddress)
                    TaxRequest.OriginAddress = origAddress


                    'Load destination address in TaxRequest
                    Dim destAddress As New Avalara.AvaTax.Adapter.AddressService.Address
                    'JrnlHdr.journalID 1 = Sales, 2 = Receivables, 11 = Billing
                    If JrnlHdr.JournalID = 1 Then
                        'Use the Sold To address
                        destAddress.Line1 = JrnlHdr.Name
                        destAddress.Line2 = JrnlHdr.Address1
                        destAddress.Line3 = JrnlHdr.Address2
                        destAddress.City = JrnlHdr.City
                        destAddress.Region = JrnlHdr.State
                        destAddress.PostalCode = JrnlHdr.Zipcode
                        destAddress.Country = JrnlHdr.Country
                    Else
                        'Use the Ship To address
                        destAddress.Line1 = JrnlHdr.ShipToName
                        destAddress.Line2 = JrnlHdr.ShipToAddress1
                        destAddress.Line3 = JrnlHdr.ShipToAddress2
                        destAddress.City = JrnlHdr.ShipToCity
                        destAddress.Region = JrnlHdr.ShipToState
                        destAddress.PostalCode = JrnlHdr.ShipToZipcode
                        destAddress.Country = JrnlHdr.ShipToCountry
                    End If
                    ' Only JournalID 1 takes the sold-to fields above; every other journal,
                    ' billing included, takes the ship-to fields.
                    TaxRequest.DestinationAddress = destAddress

                    'Load TaxRequest.Lines() for each item in JrnlRow
                    BtJR.SetKeyInt32(nr, 0)
                    ' The key combines the header's record number with a value of 1 in its TrxType
                    ' part. The greater-or-equal read then starts at the first row at or past that
                    ' key.
                    BtJR.SetKeyInt16(1, 4) 'TrxType
                    status = BtJR.btGetGreaterThanOrEqual(1, 0)

                    Dim lineNumber As Int16 = 0
                    Dim ShipNRecord As Integer = 0

                    Dim EndOfFile As Boolean = False
                    While Not EndOfFile
                        ' The loop runs while reads succeed and rows still belong to this header.
                        ' The item and account lookups inside reuse status, but btGetNext
                        ' reassigns it before the next test, so a failed lookup only blanks a code
                        ' and does not end the loop.
                        If status = bts.OK And JrnlRow.NRecord = nr Then
                            ' Only rows with a nonzero LineNo and a TrxType of 0 or 6 become
                            ' lines. lineNumber counts just those rows, so line numbers run 1, 2,
                            ' 3 with no gaps where rows were skipped.
                            If JrnlRow.LineNo <> 0 And (JrnlRow.TrxType = 0 Or JrnlRow.TrxType = 6) Then
                                Dim lineItem1 As New Avalara.AvaTax.Adapter.TaxService.Line
                                lineNumber += 1
                                lineItem1.No = lineNumber.ToString
                                Dim itemNo As Integer = JrnlRow.ItemIndex
                                ' An ItemIndex of 0, or one with no matching item record, sends an
                                ' empty ItemCode. That line then gets the default tax code unless
                                ' some gblItemTaxCodes entry has an empty ItemID.
                                If itemNo = 0 Then
                                    lineItem1.ItemCode = ""
                                Else
                                    'Obtain ItemID from LineItem
                                    BtL.SetKeyInt32(itemNo, 0)
                                    status = BtL.btGetEqual(2, 0) 'Index is itemNo
                                    If status = bts.OK Then
                                        lineItem1.ItemCode = LineItem.ItemID
                                    Else
                                        lineItem1.ItemCode = ""
                                    End If
                                End If
                                If JrnlRow.JournalID = 11 Then
                                    'JrnlRow.Journal = 11 = Billing
                                    If JrnlRow.TrxType = 6 Then
                                        lineItem1.Qty = 1 'Freight charge has no Quantity
                                    Else
                                        lineItem1.Qty = JrnlRow.QuantityOrdered
                                    End If
                                    ' For billing rows the amount comes from Amount when
                                    ' Globals.PTVersion is 19 or more, and from Extension
                                    ' otherwise. In both journals the sign is flipped, so a row
                                    ' amount of -100 is sent as 100.
                                    If Globals.PTVersion >= 19 Then
                                        lineItem1.Amount = -JrnlRow.Amount
                                    Else
                                        lineItem1.Amount = -JrnlRow.Extension
                                    End If
                                Else
                                    'Billing JournalID is 11.
                                    'JrnlRow.Journal = 1 = Sales; 2 = Receivables
                                    If JrnlRow.TrxType = 6 Then
                                        lineItem1.Qty = 1
                                    Else
                                        lineItem1.Qty = JrnlRow.Quantity
                                    End If
                                    lineItem1.Amount = -JrnlRow.Amount
                                End If
                                ' Quantities are always sent as positive values, e.g. -3 becomes
                                ' 3, while the amount keeps the sign set above.
                                If lineItem1.Qty < 0 Then
                                    lineItem1.Qty = -lineItem1.Qty
                                End If
                                Dim accountIndex As Integer = JrnlRow.AccountIndex
                                ' An AccountIndex of 0, or an index with no chart record, sends an
                                ' empty revenue account.
                                If accountIndex = 0 Then
                                    lineItem1.RevAcct = ""
                                Else
                                    BtA.SetKeyInt32(accountIndex, 0)
                                    status = BtA.btGetEqual(3, 0) 'Index 3 is Recno
                                    If status = bts.OK Then
                                        lineItem1.RevAcct = Account.AccountID
                                    Else
                                        lineItem1.RevAcct = ""
                                    End If
                                End If
                                ' TaxType 1 through 24 sends "NT" for any row. TaxType 0, 25 or
                                ' more, or a negative value goes on to the freight or item
                                ' lookups. A freight row keeps "FR" unless a ship option's
                                ' ShipMethod equals the header's ShipVia, and the first match
                                ' wins.
                                If JrnlRow.TaxType > 0 And JrnlRow.TaxType < 25 Then
                                    lineItem1.TaxCode = "NT"  'One of the 'Non-Tax' codes
                                Else
                                    If JrnlRow.TrxType = 6 Then
                                        lineItem1.TaxCode = "FR"
                                        'TaxCode = gblShipOptions[i].TaxCode based in gblShipOptions[i].ShipMethod = JrnlHdr.ShipVia
                                        'Initialize Freight tax code to FR before looping thru the gblShipOptions array
                                        For k As Integer = 0 To 9
                                            If gblShipOptions(k).ShipMethod = JrnlHdr.ShipVia Then
                                                lineItem1.TaxCode = gblShipOptions(k).TaxCode
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Other rows default to "O0000000" and take the tax code
                                        ' of the first gblItemTaxCodes entry whose ItemID equals
                                        ' the line's item code.
                                        lineItem1.TaxCode = "O0000000"
                                        For k As Integer = 0 To gblNumberOfItemTaxCodeRecords - 1
                                            If gblItemTaxCodes(k).ItemID = lineItem1.ItemCode Then
                                                lineItem1.TaxCode = gblItemTaxCodes(k).TaxCode
                                                Exit For
                                            End If
                                        Next

                                    End If
                                End If
                                ' The last included row with a nonzero OtherNRecord sets
                                ' ShipNRecord. For a credit memo, GetTrxDate uses that record to
                                ' supply the document date.
                                If JrnlRow.OtherNRecord <> 0 Then
                                    ShipNRecord = JrnlRow.OtherNRecord
                                End If
                                lineItem1.Description = JrnlRow.Description
                                TaxRequest.Lines.Add(lineItem1)
                            End If
                            status = BtJR.btGetNext(1, 0)
                        Else
                            EndOfFile = True
                        End If
                    End While

                    'Load TaxRequest remaining Line item.
                    Dim CustomerID As String = ""
                    Dim ResaleID As String = ""
                    ' The customer is found by the header's IDNumber. If it is not found,
                    ' CustomerID and ResaleID stay empty, and DocCode then starts with ":".
                    BtC.SetKeyInt32(JrnlHdr.IDNumber, 0)
                    status = BtC.btGetEqual(4, 0)
                    If status = bts.OK Then
                        CustomerID = Customer.CustomerID
                        ResaleID = Customer.ResaleNumber
                    End If


                    With TaxRequest
                        .CompanyCode = gblSage50CompanyCode

                        ' DocCode joins the customer ID and the reference, e.g. "C100" and "1001"
                        ' give "C100:1001".
                        .DocCode = CustomerID & ":" & JrnlHdr.Reference
                        ' 10/20/2015 DefTaxAPI wants the original invoice date for all operations -- not just return
                        Select Case gblTransactions(i).Type
                            Case "Sales Credit Memo"
                                If ShipNRecord <> 0 Then
                                    .DocDate = GetTrxDate(ShipNRecord)
                                Else
                                    .DocDate = Convert.ToDateTime(gblTransactions(i).TrxDate)
                                End If
                            Case Else
                                .DocDate = Convert.ToDateTime(gblTransactions(i).TrxDate)
                        End Select

                        Select Case gblTransactions(i).Type
                            Case "Sales Invoice", "Sales from Proposal", "Sales Credit Memo", "Receipt"
                                ' Invoice-like types become SalesInvoice documents unless their
                                ' status is "No number" or "Unposted". Those two statuses, and
                                ' every other type, are sent as SalesOrder.
                                If (gblTransactions(i).Status <> "No number") And (gblTransactions(i).Status <> "Unposted") Then
                                    .DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
                                Else
                                    .DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesOrder
                                End If
                            Case Else
                                .DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesOrder
                        End Select
                        .Discount = 0
                        .ExemptionNo = ResaleID 'Is Resale ID only for those which are not exempt.
                        .DetailLevel = Avalara.AvaTax.Adapter.TaxService.DetailLevel.Tax
                        .CustomerCode = CustomerID
                        .CustomerUsageType = ""
                        ' CustomerUsageType stays empty unless a gblCustomers entry has this
                        ' customer ID; the first match supplies its EntityUseCode.
                        If gblNumberOfCustomerRecords > 0 Then
                            For k = 0 To gblNumberOfCustomerRecords - 1
                                If CustomerID = gblCustomers(k).CustomerID Then
                                    .CustomerUsageType = gblCustomers(k).EntityUseCode
                                    Exit For
                                End If
                            Next
                        End If
                        ' GetSalesRep opens the employee file on each call and returns an empty
                        ' code when the header has no sales rep.
                        .SalespersonCode = GetSalesRep(JrnlHdr.SalesRepIndex)
                        .PurchaseOrderNo = gblTransactions(i).CustomerPO
                        .LocationCode = ""
                        ' A Status2 of "Committed" sets Commit on the request. Through
                        ' goodTransaction, it also keeps the request from being sent at all below.
                        If gblTransactions(i).Status2 = "Committed" Then
                            goodTransaction = True
                        Else
                            goodTransaction = False
                        End If
                        .Commit = goodTransaction 'Mark as committed in Avalara if already committed in Peachtree

                    End With

                    If Not goodTransaction Then
                        ' The tax amount held before the call is compared with the result, to
                        ' decide whether the stored transaction must be rewritten.
                        gblTotalOriginalTax = gblTransactions(i).Tax 'Capture originally computed tax amount before call to Avalara

                        Dim TaxService As New Avalara.AvaTax.Adapter.TaxService.TaxSvc()
                        formMain.SetConfig(TaxService) ' set the proxy settings

                        Dim result As Avalara.AvaTax.Adapter.TaxService.GetTaxResult = Nothing
                        Try
                            result = TaxService.GetTax(TaxRequest)
                        Catch ex As Exception
                            MsgBox("TaxSvc.GetTax failed:" & vbCrLf & ex.Message)
                        End Try
                        ' A thrown exception leaves result as Nothing, which is counted as an
                        ' error after the message box. Otherwise the ResultCode is compared by its
                        ' text.
                        If result Is Nothing Then
                            ErrCount += 1
                        ElseIf result.ResultCode.ToString = "Success" Then
                            PostedCount += 1
                            Dim new_amount As Boolean = False
                            ' new_amount is set when either total differs. For example, a stored
                            ' Amount of 107 and Tax of 7 against a TotalAmount of 100 and TotalTax
                            ' of 8 gives 108 and 8; both differ, so the transaction is rewritten.
                            If gblTransactions(i).Amount <> CDbl(result.TotalAmount + result.TotalTax) Or gblTotalOriginalTax <> CDbl(result.TotalTax) Then
                                new_amount = True
                            End If
                            gblTransactions(i).Amount = CDbl(result.TotalAmount + result.TotalTax)
                            gblTransactions(i).Tax = CDbl(result.TotalTax)
                            gblStatusText = gblStatusText & " " & result.TotalTax
                            Dim status1 As String = result.DocStatus.ToString

                            'Sets result to 'Saved' in Invoice register.
                            If gblTransactions(i).Status <> "No number" And gblTransactions(i).Status <> "Unposted" Then
                                Select Case gblTransactions(i).Type
                                    Case "Sales Invoice", "Sales from Proposal", "Sales Credit Memo", "Receipt"
                                        status1 = "Saved"
                                    Case Else
                                        status1 = ""
                                End Select
                            Else
                                status1 = gblTransactions(i).Status
                            End If
                            gblTransactions(i).Status = status1

                            ' These globals are set before the formGetTax update runs. That update
                            ' happens only when an amount changed, and updateCount counts those
                            ' runs.
                            gblTotalTax = CDbl(result.TotalTax)
                            gblSelectedNRecord = gblTransactions(i).NRecord
                            gblSelectedType = gblTransactions(i).Type
                            If new_amount Then
                                Dim theForm As New formGetTax
                                updateCount += 1
                                theForm.UpdatePeachtreeTax()
                            End If
                        Else
                            ErrCount += 1
                            ' On an unsuccessful result, every service message is joined into one
                            ' text that is both shown and stored on the transaction.
                            Dim messages As Avalara.AvaTax.Adapter.Messages = result.Messages
                            Dim message_string As String = ""
                            message_string = "Could not get tax."
                            For Each msg As Avalara.AvaTax.Adapter.Message In messages
                                message_string = message_string & vbCrLf & "Error name: " & msg.Name
                                message_string = message_string & vbCrLf & "Severity:   " & msg.Severity.ToString
                                message_string = message_string & vbCrLf & "Summary:    " & msg.Summary
                                message_string = message_string & vbCrLf & "Details:    " & msg.Details
                                message_string = message_string & vbCrLf
                            Next
                            MsgBox(message_string)
                            gblTransactions(i).Message = message_string
                        End If
                    End If
                End If
            End If
        Next
        statusText = PostedCount & " AvaTax transactions processed successfully."
        If ErrCount <> 0 Then
            statusText = statusText & vbCrLf & ErrCount & " AvaTax transactions failed."
        End If
        statusText = statusText & vbCrLf & updateCount & " Sage 50 transactions updated."


        ' Record objects and files are released in the reverse of the order they were opened, and
        ' GC.Collect runs before the summary is returned.
        Account = Nothing
        BtA.btClose()
        BtA = Nothing
        LineItem = Nothing
        BtL.btClose()
        BtL = Nothing
        Customer = Nothing
        BtC.btClose()
        BtC = Nothing
        JrnlRow = Nothing
        BtJR.btClose()
        BtJR = Nothing
        JrnlHdr = Nothing
        BtJ.btClose()
        BtJ = Nothing
        GC.Collect()
        Return statusText

    End Function

    ''' <summary>
    ''' Fills the caller's Address object in place rather than returning one. Fields are blanked
    ''' first, so a failed open or read leaves every field empty. Only the first record of the
    ''' company information file is used.
    ''' </summary>
    Private Sub LoadShipFromAddress(mAddress As Avalara.AvaTax.Adapter.AddressService.Address)
        Dim Bt As New Btrieve
        Dim CompanyInfo As New CompanyInformation
        Dim ptf As New ptf
        Dim bts As New bts
        Dim status As Integer = 0

        'Belt and suspenders code below.
        mAddress.Line1 = ""
        mAddress.Line2 = ""
        mAddress.Line3 = ""
        mAddress.City = ""
        mAddress.Region = ""
        mAddress.PostalCode = ""
        mAddress.Country = ""
        status = Bt.btOpen(gblSage50CompanyPath & "\" & ptf.CompanyInformation, -2)
        If status = bts.OK Then
            CompanyInfo.Initialize(Bt.ThreadIndex)
            status = Bt.btStepFirst(0)
            If status = bts.OK Then
                mAddress.Line1 = CompanyInfo.CompanyName
                mAddress.Line2 = CompanyInfo.Address1
                mAddress.Line3 = CompanyInfo.Address2
                mAddress.City = CompanyInfo.City
                mAddress.Region = CompanyInfo.State
                mAddress.PostalCode = CompanyInfo.Zipcode
                mAddress.Country = CompanyInfo.Country
            End If
            CompanyInfo = Nothing
            Bt.btClose()
        End If
        Bt = Nothing
    End Sub
    ''' <summary>
    ''' Returns the EmployeeID of the record matched through key 4. It returns an empty string when
    ''' the index is 0, the file can't be opened or no record matches.
    ''' </summary>
    Private Function GetSalesRep(ByVal EmployeeIndex As Integer) As String
        Dim Bt As New Btrieve
        Dim Employee As New Employees
        Dim ptf As New ptf
        Dim bts As New bts
        Dim status As Integer = 0
        Dim SalesRep As String = ""

        If EmployeeIndex = 0 Then
            Return ""
        End If
        status = Bt.btOpen(gblSage50CompanyPath & "\" & ptf.Employee, -2)
        If status = bts.OK Then
            Employee.Initialize(Bt.ThreadIndex)
            Bt.SetKeyInt32(EmployeeIndex, 0)
            status = Bt.btGetEqual(4, 0)
            If status = bts.OK Then
                SalesRep = Employee.EmployeeID
            End If
            Employee = Nothing
            Bt.btClose()
        End If
        Bt = Nothing
        Return SalesRep
    End Function

    ''' <summary>
    ''' Returns True only when the final CancelTax call reports Success. An unsuccessful result
    ''' shows its messages and an exception shows its error; both return False. The request always
    ''' uses DocType SalesInvoice with the given DocCode.
    ''' </summary>
    Friend Function DeleteTransaction(ByVal DocCode As String, ByVal Committed As Boolean) As Boolean

        Dim request As New Avalara.AvaTax.Adapter.TaxService.CancelTaxRequest()
        Dim result As Avalara.AvaTax.Adapter.TaxService.CancelTaxResult
        Dim TaxService As New Avalara.AvaTax.Adapter.TaxService.TaxSvc()
        Dim rVal As Boolean = False

        ' In development mode the document is deleted, a committed one after being voided first;
        ' otherwise it is voided.
        If gblDevelopmentMode And Not Committed Then
            request.CancelCode = Avalara.AvaTax.Adapter.TaxService.CancelCode.DocDeleted
        Else
            request.CancelCode = Avalara.AvaTax.Adapter.TaxService.CancelCode.DocVoided
        End If
        request.CompanyCode = gblSage50CompanyCode
        request.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
        request.DocCode = DocCode

        formMain.SetConfig(TaxService) ' set the proxy settings

        Try
            result = TaxService.CancelTax(request)
            ' In development mode a committed document gets a second CancelTax that deletes it
            ' after the first succeeds. The outcome then reflects the second call.
            If result.ResultCode.ToString = "Success" And gblDevelopmentMode Then
                If Committed Then
                    request.CancelCode = Avalara.AvaTax.Adapter.TaxService.CancelCode.DocDeleted
                    result = TaxService.CancelTax(request)
                End If
            End If
            ' Outside development mode, or for a document that was not committed, the outcome is
            ' that of the single call above.
            If result.ResultCode.ToString = "Success" Then
                rVal = True
            Else
                rVal = False
                Dim messages As Avalara.AvaTax.Adapter.Messages = result.Messages
                Dim message_string As String = ""
                message_string = "Could not remove committed transaction."
                For Each msg As Avalara.AvaTax.Adapter.Message In messages
                    message_string = message_string & vbCrLf & "Error name: " & msg.Name
                    message_string = message_string & vbCrLf & "Severity:   " & msg.Severity.ToString
                    message_string = message_string & vbCrLf & "Summary:    " & msg.Summary
                    message_string = message_string & vbCrLf & "Details:    " & msg.Details
                    message_string = message_string & vbCrLf
                Next
                MsgBox(message_string)
            End If
        Catch ex As Exception
            MsgBox("TaxSvc.CancelTax failed:" & vbCrLf & ex.Message)
        End Try
        TaxService = Nothing
        request = Nothing
        Return rVal
    End Function

    ''' <summary>
    ''' Only "Sales Invoice" and "Sales Credit Memo" transactions are posted; other types are passed
    ''' over with no count or message. A result that is not Success still counts as committed when
    ''' none of its messages has Error severity. Only a full success marks the transaction
    ''' "Committed" in both Status and Status2.
    ''' </summary>
    Friend Sub CommitTaxes()

        Dim GoodCount As Integer = 0
        Dim ErrCount As Integer = 0
        Dim hasErrors As Boolean = False
        Dim statusText As String = ""

        For i As Integer = 0 To gblNTransactions - 1

            Select Case gblTransactions(i).Type
                Case "Sales Invoice", "Sales Credit Memo"
                    Dim PostTaxRequest As New Avalara.AvaTax.Adapter.TaxService.PostTaxRequest()
                    PostTaxRequest.CompanyCode = gblSage50CompanyCode
                    '06/08/2015
                    '5 = ReturnInvoice, 1 = Sales Invoice, 0 = SalesOrder, but 2-4 are undefined.
                    '09/14/2017
                    'Correctedd DocType assignments below.
                    Select Case gblTransactions(i).DocType
                        Case "ReturnInvoice"
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.ReturnInvoice
                        Case "SalesInvoice"
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
                        Case "SalesOrder"
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesOrder
                        Case Else
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
                    End Select
                    Select Case gblTransactions(i).Type
                        Case "Sales Invoice"
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
                        Case Else
                            PostTaxRequest.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
                    End Select
                    ' NewDocCode repeats DocCode, so the document keeps its code when committed.
                    PostTaxRequest.DocCode = gblTransactions(i).DocCode
                    PostTaxRequest.DocDate = gblTransactions(i).TrxDate
                    ' GetAmounts reads gblSelectedNRecord, so it must be set first. The totals
                    ' that GetAmounts leaves in AmountBeforeTax and TaxAmount go straight into
                    ' this request.
                    gblSelectedNRecord = gblTransactions(i).NRecord
                    'Compute AmountBeforeTax and TaxAmount
                    GetAmounts()
                    PostTaxRequest.TotalAmount = AmountBeforeTax
                    PostTaxRequest.TotalTax = TaxAmount
                    PostTaxRequest.NewDocCode = PostTaxRequest.DocCode
                    PostTaxRequest.Commit = True

                    Dim TaxService As New Avalara.AvaTax.Adapter.TaxService.TaxSvc()
                    formMain.SetConfig(TaxService) ' set the proxy settings

                    Dim result As Avalara.AvaTax.Adapter.TaxService.PostTaxResult
                    Try
                        result = TaxService.PostTax(PostTaxRequest)
                        If result.ResultCode.ToString = "Success" Then
                            GoodCount += 1
                            gblTransactions(i).Status = "Committed"
                            gblTransactions(i).Status2 = gblTransactions(i).Status
                        Else
                            ' hasErrors is reset for each failed result, so only this result's
                            ' Error-severity messages decide whether it counts as an error or a
                            ' success. Each message block also records the request's DocType as a
                            ' number.
                            hasErrors = False
                            Dim messages As Avalara.AvaTax.Adapter.Messages = result.Messages
                            Dim message_string As String = ""
                            message_string = "Could not commit tax."
                            For Each msg As Avalara.AvaTax.Adapter.Message In messages
                                If msg.Severity = Avalara.AvaTax.Adapter.SeverityLevel.Error Then
                                    hasErrors = True
                                End If
                                message_string = message_string & vbCrLf & "Error name: " & msg.Name
                                message_string = message_string & vbCrLf & "Severity:   " & msg.Severity.ToString
                                message_string = message_string & vbCrLf & "Summary:    " & msg.Summary
                                message_string = message_string & vbCrLf & "Details:    " & msg.Details
                                message_string = message_string & vbCrLf & "DocType:    " & CInt(PostTaxRequest.DocType)
                            Next
                            If hasErrors Then
                                ErrCount += 1
                            Else
                                GoodCount += 1
                            End If
                            MsgBox(message_string)
                            gblTransactions(i).Message = message_string
                        End If
                    Catch ex As Exception
                        ' An exception counts as an error, but no message is stored on the
                        ' transaction.
                        ErrCount += 1
                        MsgBox("TaxSvc.PostTax failed:" & vbCrLf & ex.Message)
                    End Try
            End Select
        Next
        ' The summary is shown in a message box rather than returned to the caller.
        statusText = GoodCount & " AvaTax transactions committed successfully."
        If ErrCount <> 0 Then
            statusText = statusText & vbCrLf & ErrCount & " AvaTax transactions failed to commit."
        End If
        MsgBox(statusText)

    End Sub
    ''' <summary>
    ''' Sums the rows of journal record gblSelectedNRecord. Rows with a nonzero LineNo and a TrxType
    ''' of 0 or 6 go into AmountBeforeTax, and TrxType 5 rows go into TaxAmount, each with its sign
    ''' flipped. For example, row amounts of -60 and -40 with a TrxType 5 row of -8 give 100 and 8.
    ''' If the file can't be opened, a warning is shown and both totals stay zero.
    ''' </summary>
    Private Sub GetAmounts()
        Dim Bt As New Btrieve
        Dim JrnlRow As New JrnlRow
        Dim ptf As New ptf
        Dim bts As New bts

        AmountBeforeTax = 0
        TaxAmount = 0

        Dim status As Integer = Bt.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, 0)
        If status = bts.OK Then
            JrnlRow.Initialize(Bt.ThreadIndex)
        Else
            WarningMsgBox("Could not open JrnlRow data.  Status = " & status)
            Bt = Nothing
            Exit Sub
        End If
        ' Unlike ComputeTaxes, this reads by key 0 with only the record number set. The loop stops
        ' at the first row of another record or on a failed read.
        Bt.SetKeyInt32(gblSelectedNRecord, 0)
        status = Bt.btGetGreaterThanOrEqual(0, 0)
        Dim EndOfFile As Boolean = False

        While Not EndOfFile
            If status = bts.OK And JrnlRow.NRecord = gblSelectedNRecord Then
                If JrnlRow.LineNo <> 0 And (JrnlRow.TrxType = 0 Or JrnlRow.TrxType = 6) Then
                    AmountBeforeTax = AmountBeforeTax - JrnlRow.Amount
                ElseIf JrnlRow.TrxType = 5 Then
                    TaxAmount = TaxAmount - JrnlRow.Amount 'TaxAmount is amount before sign adjustment 
                End If
                status = Bt.btGetNext(0, 0)
            Else
                EndOfFile = True
            End If
        End While

        Bt.btClose()
        Bt = Nothing
        JrnlRow = Nothing
    End Sub

End Module
End Namespace
