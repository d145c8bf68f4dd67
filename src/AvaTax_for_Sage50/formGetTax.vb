' Shows one Sage 50 sales transaction, sends its lines to AvaTax for a tax calculation, and can
' write the returned tax back into the company's Btrieve files. The constructor reads the journal
' header (customer, addresses, dates, references) and the journal rows into the _data table bound
' to the grid. Header values kept in the m-prefixed fields and in globals such as
' gblTotalOriginalTax then feed DoTax. DoTax builds a GetTaxRequest from the company address, the
' ship-to fields and each grid row, shows the result dialog, and calls UpdatePeachtreeTax when the
' update box is checked and the tax has changed. That method rewrites the header, the tax row, the
' summary row, the ledger and the customer records inside one Btrieve transaction, and on success
' reloads the form from disk.
Imports PawCom2
Imports PawCom2.Constants
Imports PawCom2.PublicDefinitions

Namespace AvaTax_for_Sage50
Friend Class formGetTax

    ''' <summary>
    ''' ptf supplies the file names appended to gblSage50CompanyPath for every btOpen in this form,
    ''' and bts supplies the OK status that each Btrieve call is compared with.
    ''' </summary>
    Dim ptf As PawCom2.PublicDefinitions.ptf = New PawCom2.PublicDefinitions.ptf
    Dim bts As PawCom2.PublicDefinitions.bts = New PawCom2.PublicDefinitions.bts
    ''' <summary>
    ''' The order of calls matters. LoadPeachtreeHeader fills mShipMethod, which LoadPeachtreeDetail
    ''' reads when choosing tax codes, and SetupLineHeader must add the columns before
    ''' LoadPeachtreeDetail writes rows into _data. mOtherNRecord is only known after the detail
    ''' pass, so the linked record's date is fetched last, and the grid style is applied after
    ''' binding.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        LoadPeachtreeHeader()
        SetupLineHeader()
        LoadPeachtreeDetail()

        ' For a credit memo whose rows point at another record, GetTrxDate's result for that
        ' record is kept in mOtherDate. DoTax sends it as the document date instead of this
        ' transaction's own date.
        If gblSelectedType = "Sales Credit Memo" And mOtherNRecord <> 0 Then
            mOtherDate = GetTrxDate(mOtherNRecord)
        End If

        ' Binding with an empty data member shows the _data table itself, and SetTableStyle keys
        ' its style on the same table name.
        gridLines.SetDataBinding(_data, "")

        SetTableStyle()

    End Sub

    Private Sub buttonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ship-to address captured by LoadPeachtreeHeader from the journal header and copied into the
    ''' AvaTax destination by LoadShipToAddress; ClearPeachtreeHeader resets each of them to an
    ''' empty string.
    ''' </summary>
    Dim mToLine1 As String = "", mToLine2 As String = "", mToLine3 As String = "", mToCity As String = "", mToRegion As String = "", mToPostalCode As String = "", mToCountry As String = ""
    ''' <summary>
    ''' Stays at this default if the header record cannot be read, and DoTax then sends it as the
    ''' DocDate.
    ''' </summary>
    Dim mTrxDate As Date = #1/1/1900#
    Dim mTotal As Double = 0
    ''' <summary>
    ''' Set from the header on load and read again from disk in UpdatePeachtreeTax, where ledger and
    ''' customer totals are adjusted only when it is true.
    ''' </summary>
    Dim mPosted As Boolean = False
    ''' <summary>
    ''' mShipMethod is the header's ship-via value, matched against gblShipOptions to pick the tax
    ''' code for rows with TrxType 6.
    ''' </summary>
    Dim mShipMethod As String = "", mItemID As String = ""
    Dim mJournalEx As Int16 = 0
    ''' <summary>
    ''' Holds the last nonzero OtherNRecord found on a line row during LoadPeachtreeDetail; zero
    ''' means no line row links to another record.
    ''' </summary>
    Dim mOtherNRecord As Integer = 0
    Dim mOtherDate As Date = #1/1/1900#
    ''' <summary>
    ''' Line table shown in the grid and read row by row by DoTax. Its column names come from
    ''' LineColumns and must match the mapping names in SetTableStyle and the lookups in
    ''' LoadLineItem.
    ''' </summary>
    Dim _data As New DataTable("Lines")

    ''' <summary>
    ''' Adds the seven line columns once. Calling it again on the same table would fail because
    ''' DataTable rejects duplicate column names, which is why UpdatePeachtreeTax only clears rows
    ''' before reloading.
    ''' </summary>
    Friend Sub SetupLineHeader()

        'Populate the document line item table
        Dim col As DataColumn

        col = New DataColumn(LineColumns.No.ToString, System.Type.GetType("System.String"))
        col.Caption = LineColumns.No.ToString
        _data.Columns.Add(col)

        col = New DataColumn(LineColumns.RevAcct.ToString, System.Type.GetType("System.String"))
        col.Caption = LineColumns.RevAcct.ToString
        _data.Columns.Add(col)

        ' Qty and Amount are Decimal columns, so the grid can format them and LoadLineItem can
        ' convert them with CDbl and CDec.
        col = New DataColumn(LineColumns.Qty.ToString, System.Type.GetType("System.Decimal"))
        col.Caption = LineColumns.Qty.ToString
        _data.Columns.Add(col)

        col = New DataColumn(LineColumns.ItemCode.ToString, System.Type.GetType("System.String"))
        col.Caption = LineColumns.ItemCode.ToString
        _data.Columns.Add(col)

        col = New DataColumn(LineColumns.Description.ToString, System.Type.GetType("System.String"))
        col.Caption = LineColumns.Description.ToString
        _data.Columns.Add(col)

        col = New DataColumn(LineColumns.Amount.ToString, System.Type.GetType("System.Decimal"))
        col.Caption = LineColumns.Amount.ToString
        _data.Columns.Add(col)

        col = New DataColumn(LineColumns.TaxCode.ToString, System.Type.GetType("System.String"))
        col.Caption = LineColumns.TaxCode.ToString
        _data.Columns.Add(col)

    End Sub

    ''' <summary>
    ''' Walks the journal rows whose NRecord equals gblSelectedNRecord and turns each line row into
    ''' a _data row, looking up item IDs and account IDs in the other two files. Along the way it
    ''' picks up the original tax from the TrxType 5 row and the document total from the row with
    ''' LineNo 0, and records any linked record number in mOtherNRecord. The scan starts at the
    ''' first row with key 0 at or above gblSelectedNRecord and stops at the first row that belongs
    ''' to another record.
    ''' </summary>
    Friend Sub LoadPeachtreeDetail()

        Dim dataConnection As New Btrieve
        Dim jrnlRow As New PawCom2.JrnlRow
        Dim itemConnection As New Btrieve
        Dim line As New PawCom2.LineItems
        Dim chartConnection As New Btrieve
        Dim chart As New PawCom2.Chart

        Dim status As Integer
        Dim row As DataRow
        Dim rowIndex As Int16
        Dim x As Integer

        ' On any open failure, the files already opened are closed and the method exits before
        ' touching _data. The grid then stays empty, and labelTax and labelTotal keep the values
        ' set by ClearPeachtreeHeader.
        status = dataConnection.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, False)
        If status = bts.OK Then
            jrnlRow.Initialize(dataConnection.ThreadIndex)
        Else
            WarningMsgBox("Could not open JrnlRow data.  Status = " & status)
            dataConnection = Nothing
            Exit Sub
        End If

        status = itemConnection.btOpen(gblSage50CompanyPath & "\" & ptf.LineItem, False)
        If status = bts.OK Then
            line.Initialize(itemConnection.ThreadIndex)
        Else
            WarningMsgBox("Could not open Line Item data.  Status = " & status)
            itemConnection = Nothing
            dataConnection.btClose()
            dataConnection = Nothing
            jrnlRow = Nothing
            Exit Sub
        End If

        status = chartConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Chart, False)
        If status = bts.OK Then
            chart.Initialize(chartConnection.ThreadIndex)
        Else
            WarningMsgBox("Could not open chart of account.  Status = " & status)
            chartConnection = Nothing
            itemConnection.btClose()
            itemConnection = Nothing
            line = Nothing
            dataConnection.btClose()
            dataConnection = Nothing
            jrnlRow = Nothing
            Exit Sub
        End If

        ' Key 0 is positioned at gblSelectedNRecord. A greater-or-equal read finds this record's
        ' first row, or the next record's first row if this one has none, which the loop test then
        ' rejects.
        dataConnection.SetKeyInt32(gblSelectedNRecord, 0)
        status = dataConnection.btGetGreaterThanOrEqual(0, 0)

        Dim endOfFile As Boolean = False
        ' Runs before the scan because rows with TrxType 6 read gblShipOptions below.
        XmlFunctions.ReadXMLShipOptions()

        rowIndex = 0
        ' Reset so that a reload after UpdatePeachtreeTax does not keep a link found in an earlier
        ' pass.
        mOtherNRecord = 0
        Do Until endOfFile
            ' The item and chart lookups inside this branch overwrite status, but btGetNext at the
            ' bottom assigns it again before this test is reached, so only the journal read
            ' decides whether the scan continues.
            If status = bts.OK And jrnlRow.NRecord = gblSelectedNRecord Then
                'have another detail record in memory
                'skip lines with line number of zero as it contains no useful information here
                'also skip the summary line and tax line (recalculated later)
                If jrnlRow.LineNo <> 0 And (jrnlRow.TrxType = 0 Or jrnlRow.TrxType = 6) Then
                    row = _data.NewRow
                    rowIndex = rowIndex + 1
                    row(LineColumns.No.ToString) = rowIndex.ToString

                    'read inventory index
                    Dim id As Integer
                    id = jrnlRow.ItemIndex
                    ' With ItemIndex 0 no lookup is made and the cell is empty. A failed lookup on
                    ' key 2 also leaves the cell empty, which matters for the tax-code match
                    ' further down.
                    If id = 0 Then
                        row(LineColumns.ItemCode.ToString) = ""
                    Else
                        itemConnection.SetKeyInt32(id, 0)
                        status = itemConnection.btGetEqual(2, 0)
                        If status = bts.OK Then
                            row(LineColumns.ItemCode.ToString) = line.ItemID
                        Else
                            row(LineColumns.ItemCode.ToString) = ""
                        End If
                    End If
                    'display as negative to be consistent with Pt
                    If jrnlRow.JournalID = 11 Then
                        If jrnlRow.TrxType = 6 Then
                            row(LineColumns.Qty.ToString) = 1
                        Else
                            row(LineColumns.Qty.ToString) = jrnlRow.QuantityOrdered
                        End If
                        If PTVersion >= 19 Then
                            row(LineColumns.Amount.ToString) = -jrnlRow.Amount
                        Else
                            row(LineColumns.Amount.ToString) = -jrnlRow.Extension
                        End If
                    Else
                        If jrnlRow.TrxType = 6 Then
                            row(LineColumns.Qty.ToString) = 1
                        Else
                            row(LineColumns.Qty.ToString) = jrnlRow.Quantity
                        End If
                        row(LineColumns.Amount.ToString) = -jrnlRow.Amount
                    End If


                    ' Same pattern as the item lookup, against key 3 of the chart file: an
                    ' AccountIndex of 0 or a failed read leaves the account cell empty.
                    id = jrnlRow.AccountIndex
                    If id = 0 Then
                        row(LineColumns.RevAcct.ToString) = ""
                    Else
                        chartConnection.SetKeyInt32(id, 0)
                        status = chartConnection.btGetEqual(3, 0)
                        If status = bts.OK Then
                            row(LineColumns.RevAcct.ToString) = chart.AccountID
                        Else
                            row(LineColumns.RevAcct.ToString) = ""
                        End If
                    End If

                    ' Tax codes are chosen in this order. A TaxType from 1 to 24 forces NT.
                    ' Otherwise a TrxType 6 row takes the code of the first of the ten
                    ' gblShipOptions entries whose ShipMethod equals mShipMethod. Any other row
                    ' starts at FR and takes the code of the first gblItemTaxCodes entry with the
                    ' same item ID. If no ship option matches, the cell stays DBNull, which
                    ' LoadLineItem turns into an empty string.
                    If jrnlRow.TaxType > 0 And jrnlRow.TaxType < 25 Then
                        row(LineColumns.TaxCode.ToString) = "NT"
                    ElseIf jrnlRow.TrxType = 6 Then
                        For x = 0 To 9
                            If gblShipOptions(x).ShipMethod = mShipMethod Then
                                row(LineColumns.TaxCode.ToString) = gblShipOptions(x).TaxCode
                                Exit For
                            End If
                        Next
                    Else
                        row(LineColumns.TaxCode.ToString) = "FR"
                        For x = 0 To gblNumberOfItemTaxCodeRecords - 1
                            ' Matched on this row's ItemCode cell, which is empty when the row
                            ' has no item or its item lookup failed.
                            If gblItemTaxCodes(x).ItemID = row(LineColumns.ItemCode.ToString).ToString Then
                                row(LineColumns.TaxCode.ToString) = gblItemTaxCodes(x).TaxCode
                                Exit For
                            End If
                        Next
                    End If

                    ' Only nonzero values are kept, so the last linked row seen wins and rows
                    ' without a link do not clear it.
                    If (jrnlRow.OtherNRecord <> 0) Then
                        mOtherNRecord = jrnlRow.OtherNRecord
                    End If

                    'save original description so user can compare result with source document
                    row(LineColumns.Description.ToString) = jrnlRow.Description
                    _data.Rows.Add(row)

                ElseIf jrnlRow.TrxType = 5 Then
                    If jrnlRow.JournalID = 11 Then
                        If PTVersion >= 19 Then
                            gblTotalOriginalTax = -jrnlRow.Amount
                        Else
                            gblTotalOriginalTax = -jrnlRow.Extension
                        End If
                    Else
                        gblTotalOriginalTax = -jrnlRow.Amount
                    End If
                    labelTax.Text = Format(gblTotalOriginalTax, "#,##0.00")

                ElseIf jrnlRow.LineNo = 0 And jrnlRow.TrxType = 0 Then
                    mTotal = jrnlRow.Amount
                    labelTotal.Text = Format(mTotal, "#,##0.00")
                End If
                status = dataConnection.btGetNext(0, 0)

            Else
                'reached end of file or another sales order 
                endOfFile = True
            End If
        Loop
        dataConnection.btClose()
        dataConnection = Nothing
        jrnlRow = Nothing
        itemConnection.btClose()
        chartConnection.btClose()

    End Sub

    ''' <summary>
    ''' Fills the AvaTax origin from the first company information record. The fields are blanked
    ''' first, so a failed open or read still leaves each of them set to an empty string. The
    ''' company name goes into Line1 and the two address lines into Line2 and Line3.
    ''' </summary>
    Private Sub LoadShipFromAddress(ByVal address As Avalara.AvaTax.Adapter.AddressService.Address)

        Dim companyConnection As New Btrieve
        Dim company As New PawCom2.CompanyInformation
        Dim status As Integer

        address.Line1 = ""
        address.Line2 = ""
        address.Line3 = ""
        address.City = ""
        address.Region = ""
        address.PostalCode = ""
        address.Country = ""

        status = companyConnection.btOpen(gblSage50CompanyPath & "\" & ptf.CompanyInformation, -2)
        If status = bts.OK Then
            company.Initialize(companyConnection.ThreadIndex)
            status = companyConnection.btStepFirst(0)
            If status = bts.OK Then
                address.Line1 = company.CompanyName
                address.Line2 = company.Address1
                address.Line3 = company.Address2
                address.City = company.City
                address.Region = company.State
                address.PostalCode = company.Zipcode
                address.Country = company.Country

            End If
            companyConnection.btClose()
        End If

    End Sub

    ''' <summary>
    ''' Copies the ship-to fields captured by LoadPeachtreeHeader; as with the origin address, the
    ''' name goes into Line1.
    ''' </summary>
    Private Sub LoadShipToAddress(ByVal address As Avalara.AvaTax.Adapter.AddressService.Address)

        address.Line1 = mToLine1
        address.Line2 = mToLine2
        address.Line3 = mToLine3
        address.City = mToCity
        address.Region = mToRegion
        address.PostalCode = mToPostalCode
        address.Country = mToCountry

    End Sub

    ''' <summary>
    ''' Maps one _data row onto an AvaTax line. Quantity is made positive while the amount keeps its
    ''' sign, so a row with Qty -2 and Amount -50.00 is sent as quantity 2 and amount -50.00. Null
    ''' text cells become empty strings through ToString.
    ''' </summary>
    Private Sub LoadLineItem(ByVal row As DataRow, ByVal line As Avalara.AvaTax.Adapter.TaxService.Line)
        line.No = row(LineColumns.No.ToString).ToString
        line.ItemCode = row(LineColumns.ItemCode.ToString).ToString
        line.Qty = CDbl(row(LineColumns.Qty.ToString))
        If line.Qty < 0 Then line.Qty = -line.Qty
        line.Amount = CDec(row(LineColumns.Amount.ToString))
        line.RevAcct = row(LineColumns.RevAcct.ToString).ToString
        line.TaxCode = row(LineColumns.TaxCode.ToString).ToString
        line.Description = row(LineColumns.Description.ToString).ToString
    End Sub

    Private Sub buttonGetTax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonGetTax.Click
        DoTax(False)
    End Sub

    ''' <summary>
    ''' Builds and sends one GetTax request. Commit is passed straight through, so buttonGetTax
    ''' sends False and buttonCommitTax_Click sends True. Errors outside the GetTax call itself are
    ''' shown by Util.ShowError, and the Finally block calls Util.PostMethodCall on every exit.
    ''' </summary>
    Private Sub DoTax(ByVal Commit As Boolean)

        Try
            Dim request As New Avalara.AvaTax.Adapter.TaxService.GetTaxRequest



            Dim address As New Avalara.AvaTax.Adapter.AddressService.Address
            LoadShipFromAddress(address)
            request.OriginAddress = address

            address = New Avalara.AvaTax.Adapter.AddressService.Address

            LoadShipToAddress(address)
            request.DestinationAddress = address

            address = Nothing

            Dim row As DataRow
            Dim line As Avalara.AvaTax.Adapter.TaxService.Line

            ' One AvaTax line is sent per grid row, in grid order, so the line numbers sent are
            ' the No values assigned during LoadPeachtreeDetail.
            For Each row In _data.Rows
                line = New Avalara.AvaTax.Adapter.TaxService.Line
                LoadLineItem(row, line)
                request.Lines.Add(line)
            Next
            line = Nothing

            request.CompanyCode = gblSage50CompanyCode

            ' DocCode is the customer ID and the journal reference joined by a colon, as built in
            ' LoadPeachtreeHeader; a customer ACME with reference 1001 gives ACME:1001.
            request.DocCode = LabelDocumentCode.Text
            ' Same condition as in the constructor: a credit memo with a linked record is dated
            ' with that record's date, and every other document uses the header date.
            If gblSelectedType = "Sales Credit Memo" And mOtherNRecord <> 0 Then
                request.DocDate = CDate(mOtherDate)
            Else
                request.DocDate = CDate(mTrxDate)
            End If

            ' Only these four document-type labels are sent as SalesInvoice; any other type, such
            ' as Quote or Sales Order, goes as SalesOrder.
            If labelDocumentType.Text = "Sales Invoice" Or labelDocumentType.Text = "Sales from Proposal" Or labelDocumentType.Text = "Sales Credit Memo" _
                Or labelDocumentType.Text = "Receipt" Then
                request.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesInvoice
            Else
                request.DocType = Avalara.AvaTax.Adapter.TaxService.DocumentType.SalesOrder
            End If

            request.Discount = New Decimal
            ' The customer's resale number from the header is sent as the exemption number, while
            ' the use type and location code come from editable text boxes.
            request.ExemptionNo = labelResaleNo.Text
            request.DetailLevel = Avalara.AvaTax.Adapter.TaxService.DetailLevel.Tax

            request.CustomerCode = labelCustomerID.Text
            request.CustomerUsageType = textCustomerUseType.Text
            request.SalespersonCode = labelSalesRep.Text
            request.PurchaseOrderNo = LabelCustomerPO.Text
            request.LocationCode = textLocationCode.Text


            request.Commit = Commit

            'get tax quote (not recorded in avatax)
            Util.PreMethodCall(Me, lblStatus)
            Dim salesSvc As New Avalara.AvaTax.Adapter.TaxService.TaxSvc()
            ' Requires the form to have been shown with a formMain owner, which receives the
            ' service before GetTax is called. If Owner is missing or is not a formMain, the
            ' failure is caught by the outer handler.
            CType(Me.Owner, formMain).SetConfig(salesSvc)
            Dim getTaxResult As Avalara.AvaTax.Adapter.TaxService.GetTaxResult = Nothing
            ' A failing GetTax is reported with its message and ends DoTax here, so neither the
            ' result dialog nor the Sage 50 update runs.
            Try
                getTaxResult = salesSvc.GetTax(request)
            Catch ex As Exception
                MsgBox("TaxSvc.GetTax(getTaxRequest) failed:" + vbCrLf + ex.Message)
                Util.PostMethodCall(Me, lblStatus)
                Exit Sub
            End Try
            Util.PostMethodCall(Me, lblStatus)


            ' show result of calculation in modal form
            Dim resultForm As New formGetTaxResult(getTaxResult)
            ' ShowDialog blocks until the result form closes, so the comparison below sees
            ' gblTotalTax as it stands after the dialog.
            resultForm.ShowDialog()
            getTaxResult = Nothing
            request = Nothing

            salesSvc = Nothing

            ' add a tax detail line and adjust total amount to reflect new tax amount

            If (chkUpdatePeachtree.Checked() AndAlso gblTotalOriginalTax <> gblTotalTax) Then
                ' Write-back happens only when the update box is checked and the new total differs
                ' from the tax read from the transaction. For example, an original 7.50 and a new
                ' 8.25 trigger it, while equal values do not.
                UpdatePeachtreeTax()
            End If
        Catch err As Exception
            Util.ShowError(err)
        Finally
            Util.PostMethodCall(Me, lblStatus)
        End Try

    End Sub

    ''' <summary>
    ''' The style's MappingName is the table name Lines, which is how the DataGrid applies the style
    ''' to _data. Each column style's MappingName must equal a column name from SetupLineHeader to
    ''' bind to that column.
    ''' </summary>
    Private Sub SetTableStyle()

        Dim numericStyle As New DataGridTableStyle
        Dim column As New DataGridTextBoxColumn
        Dim AmountColumn As New HeaderAndDataAlignColumn

        column.MappingName = LineColumns.No.ToString
        column.HeaderText = "Line"
        column.Width = 30
        column.Alignment = HorizontalAlignment.Center
        numericStyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = LineColumns.RevAcct.ToString
        column.HeaderText = "GL Account"
        column.Width = 100
        numericStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = LineColumns.Qty.ToString
        column.HeaderText = "Quantity"
        column.Width = 50
        column.Alignment = HorizontalAlignment.Center
        numericStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = LineColumns.ItemCode.ToString
        column.HeaderText = "Item ID"
        column.Width = 120
        numericStyle.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = LineColumns.Description.ToString
        column.HeaderText = "Description"
        column.Width = 300
        numericStyle.GridColumnStyles.Add(column)

        ' Amount uses HeaderAndDataAlignColumn so the header can be centred while the values are
        ' right-aligned, with two decimals and thousands separators.
        AmountColumn = New HeaderAndDataAlignColumn
        AmountColumn.MappingName = LineColumns.Amount.ToString
        AmountColumn.HeaderText = "     Amount"
        AmountColumn.Width = 70
        AmountColumn.Alignment = HorizontalAlignment.Center
        AmountColumn.DataAlignment = HorizontalAlignment.Right
        AmountColumn.Format = "#,##0.00"
        numericStyle.GridColumnStyles.Add(AmountColumn)

        column = New DataGridTextBoxColumn
        column.MappingName = LineColumns.TaxCode.ToString
        column.HeaderText = "Tax Code"
        column.Width = 76
        numericStyle.GridColumnStyles.Add(column)

        numericStyle.MappingName = _data.TableName
        gridLines.TableStyles.Add(numericStyle)

    End Sub

    ''' <summary>
    ''' Reads the selected journal header and its customer, fills the header labels, and stores what
    ''' DoTax and LoadPeachtreeDetail need later: the ship-to fields, the date, the ship method and
    ''' the posted flag. Every exit path comes after ClearPeachtreeHeader has run.
    ''' chkUpdatePeachtree is checked again unless the header file cannot be opened or the record is
    ''' missing.
    ''' </summary>
    Private Sub LoadPeachtreeHeader()


        Dim dataConnection As New Btrieve
        Dim jrnlHdr As New JrnlHdr
        Dim customerConnection As New Btrieve
        Dim customer As New PawCom2.Customers
        Dim addressesConnection As New Btrieve
        Dim addresses As New PawCom2.Addresses

        Dim status As Integer

        'start by clearing all text boxes. we are going to check fields one by one
        ClearPeachtreeHeader()


        status = dataConnection.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2)
        If status = bts.OK Then
            jrnlHdr.Initialize(dataConnection.ThreadIndex)
            ' The header is read on key 1 by the record number gblSelectedNRecord.
            dataConnection.SetKeyInt32(gblSelectedNRecord, 0)
            status = dataConnection.btGetEqual(1, 0)
            If status <> bts.OK Then
                Dim disablewarning As Boolean = gblDisableWarningMessages
                WarningMsgBox("JrnlHdr record " & gblSelectedNRecord & " not found.  Status = " & status)
                dataConnection.btClose()
                dataConnection = Nothing
                jrnlHdr = Nothing
                Exit Sub
            End If
        Else
            WarningMsgBox("Could not open Jrnlhdr.")
            dataConnection = Nothing
            Exit Sub
        End If

        status = customerConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
        If status = bts.OK Then
            customer.Initialize(customerConnection.ThreadIndex)
            ' The header's IDNumber is looked up on key 4 of the customer file. The bill-to
            ' address, use type, ship-to details and references below are filled only when the
            ' customer is found.
            customerConnection.SetKeyInt32(jrnlHdr.IDNumber, 0)
            status = customerConnection.btGetEqual(4, 0)
            If status = bts.OK Then
                ' Found Customer. Get Bill-To address.
                labelCustomerID.Text = customer.CustomerID
                labelDocumentType.Text = gblSelectedType
                status = addressesConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Address, -2)
                If status = bts.OK Then
                    addresses.Initialize(addressesConnection.ThreadIndex)
                    ' The key is built from customer.Index and the value 0 before the read on key
                    ' 2; a miss leaves the bill-to labels empty.
                    addressesConnection.SetKeyInt32(customer.Index, 0)
                    addressesConnection.SetKeyInt32(0, 4)
                    status = addressesConnection.btGetEqual(2, 0)
                    If status = bts.OK Then
                        labelBillToName.Text = addresses.Name
                        labelBillToLine1.Text = addresses.AddressLine1
                        If addresses.AddressLine2 = "" Then
                            labelBillToLine2.Text = addresses.City & ", " & addresses.State & " " & addresses.ZIP
                            If addresses.Country <> "" Then labelBillToLine3.Text = addresses.Country
                        Else
                            labelBillToLine2.Text = addresses.AddressLine2
                            labelBillToLine3.Text = addresses.City & ", " & addresses.State & " " & addresses.ZIP
                            If addresses.Country <> "" Then labelBillToLine4.Text = addresses.Country
                        End If
                    Else
                        WarningMsgBox("Could not find BillTo Address")
                    End If
                    addressesConnection.btClose()
                    addressesConnection = Nothing
                    addresses = Nothing
                Else
                    WarningMsgBox("Could not open Address data.  Status = " & status)
                End If

                Dim x As Integer
                ' The use type shown comes from the first gblCustomers entry with the same
                ' customer ID. textCustomerUseType is not cleared by ClearPeachtreeHeader, so with
                ' no match it keeps its earlier text.
                For x = 0 To gblNumberOfCustomerRecords - 1
                    If customer.CustomerID = gblCustomers(x).CustomerID Then
                        textCustomerUseType.Text = gblCustomers(x).EntityUseCode
                        Exit For
                    End If
                Next

                ' These fields, not the labels, feed LoadShipToAddress, so the label layout below
                ' does not affect the address sent.
                mToLine1 = jrnlHdr.ShipToName
                mToLine2 = jrnlHdr.ShipToAddress1
                mToLine3 = jrnlHdr.ShipToAddress2
                mToCity = jrnlHdr.ShipToCity
                mToRegion = jrnlHdr.ShipToState
                mToPostalCode = jrnlHdr.ShipToZipcode
                mToCountry = jrnlHdr.ShipToCountry
                labelShipToName.Text = jrnlHdr.ShipToName
                labelShipToLine1.Text = jrnlHdr.ShipToAddress1
                If jrnlHdr.ShipToAddress2 = "" Then
                    labelShipToLine2.Text = jrnlHdr.ShipToCity & ", " & jrnlHdr.ShipToState & " " & jrnlHdr.ShipToZipcode
                    If jrnlHdr.ShipToCountry <> "" Then labelShipToLine3.Text = jrnlHdr.ShipToCountry
                Else
                    labelShipToLine2.Text = jrnlHdr.ShipToAddress2
                    labelShipToLine3.Text = jrnlHdr.ShipToCity & ", " & jrnlHdr.ShipToState & " " & jrnlHdr.ShipToZipcode
                    If jrnlHdr.ShipToCountry <> "" Then labelShipToLine4.Text = jrnlHdr.ShipToCountry
                End If

                mTrxDate = jrnlHdr.TrxDate
                LabelDate.Text = Format(mTrxDate, "MMMM dd, yyyy")
                ' The reference title uses the document type, such as Quote No:. Quotes show
                ' QuoteNumber, and other types show Reference.
                LabelReferenceTitle.Text = gblSelectedType & " No:"
                If gblSelectedType = "Quote" Then
                    labelReferenceNo.Text = jrnlHdr.QuoteNumber
                Else
                    labelReferenceNo.Text = jrnlHdr.Reference
                End If

                ' DocCode always uses Reference, even for quotes whose displayed number is
                ' QuoteNumber.
                LabelDocumentCode.Text = customer.CustomerID & ":" & jrnlHdr.Reference
                ' For quotes and sales orders the customer PO label reads CustomerInvoiceNo; other
                ' types read PurchaseOrderNumber.
                If gblSelectedType = "Quote" Or gblSelectedType = "Sales Order" Then
                    LabelCustomerPO.Text = jrnlHdr.CustomerInvoiceNo
                Else
                    LabelCustomerPO.Text = jrnlHdr.PurchaseOrderNumber
                End If

                ' A nonzero SalesRepIndex counts as True, so the employee file is opened only
                ' then. A missing employee leaves labelSalesRep as it was, since
                ' ClearPeachtreeHeader does not clear it.
                If jrnlHdr.SalesRepIndex Then
                    Dim salesRepConnection As New Btrieve
                    Dim employees As New PawCom2.Employees
                    status = salesRepConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Employee, -2)
                    If status = bts.OK Then
                        employees.Initialize(salesRepConnection.ThreadIndex)
                        salesRepConnection.SetKeyInt32(jrnlHdr.SalesRepIndex, 0)
                        status = salesRepConnection.btGetEqual(4, 0)
                        If status = bts.OK Then
                            labelSalesRep.Text = employees.EmployeeID
                        End If
                        salesRepConnection.btClose()
                        employees = Nothing
                    End If
                    salesRepConnection = Nothing
                End If

                labelResaleNo.Text = customer.ResaleNumber
                ' mShipMethod is read by LoadPeachtreeDetail, which runs after this method, for
                ' TrxType 6 rows.
                mPosted = jrnlHdr.Posted
                mShipMethod = jrnlHdr.ShipVia
                mJournalEx = jrnlHdr.JournalEx


            Else
                WarningMsgBox("Could not find customer record for index " & jrnlHdr.IDNumber & ". Status = " & status)
            End If


            customerConnection.btClose()
            customerConnection = Nothing
            customer = Nothing
        Else
            WarningMsgBox("Could not open Customer data.")
            customerConnection = Nothing
        End If

        dataConnection.btClose()
        dataConnection = Nothing
        jrnlHdr = Nothing

        ' set update indicator
        chkUpdatePeachtree.Checked() = True

    End Sub

    ''' <summary>
    ''' Resets the header labels, ship-to fields, totals and gblTotalOriginalTax to empty or zero
    ''' before each header load. A record whose reads fail then shows blanks and an original tax of
    ''' 0 instead of the previous document's values. The sales rep, reference, date and use type are
    ''' not reset here.
    ''' </summary>
    Private Sub ClearPeachtreeHeader()


        labelCustomerID.Text = ""
        labelDocumentType.Text = ""

        labelBillToName.Text = ""
        labelBillToLine1.Text = ""
        labelBillToLine2.Text = ""
        labelBillToLine3.Text = ""
        labelBillToLine4.Text = ""

        labelShipToName.Text = ""
        labelShipToLine1.Text = ""
        labelShipToLine2.Text = ""
        labelShipToLine3.Text = ""
        labelShipToLine4.Text = ""

        labelTax.Text = "0.00"
        labelTotal.Text = "0.00"

        mToLine1 = ""
        mToLine2 = ""
        mToLine3 = ""
        mToCity = ""
        mToRegion = ""
        mToPostalCode = ""
        mToCountry = ""

        gblTotalOriginalTax = 0
        mTotal = 0
        mPosted = False

    End Sub


    ''' <summary>
    ''' Writes the new tax from gblTotalTax into the selected transaction inside one Btrieve
    ''' transaction started on dataConnection. It adjusts the header amount, replaces the tax row or
    ''' inserts one, and adjusts the summary row. For posted invoices, credit memos and receipts, it
    ''' also updates the receivable account, the customer's history and the tax account for the
    ''' header's period. A failed step sets error1, which skips the ledger and customer updates and
    ''' aborts the transaction at the end; on success the form reloads from disk.
    ''' </summary>
    Public Sub UpdatePeachtreeTax()

        Dim dataConnection As New Btrieve
        Dim jrnlHdr As New JrnlHdr
        Dim jrnlRowConnection As New Btrieve
        Dim jrnlRow As New JrnlRow

        Dim chartConnection As New Btrieve
        Dim chart As New Chart
        Dim accountRecordPrevious As Integer
        Dim sourceTaxAccountRecord As Integer
        Dim customerConnection As New Btrieve
        Dim customer As New Customers
        Dim inventoryConnection As New Btrieve
        Dim inventory As New DefaultInventoryData

        Dim status As Integer
        Dim error1 As Boolean, tax1 As Boolean
        Dim returnString As String

        Dim period As Int16
        Dim p As Integer
        Dim otherNRecord As Integer
        Dim taxCode As String

        'update the peachtree detail and summary transactions and account history records to reflect the new tax amount
        status = dataConnection.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, 0)
        ' Each open failure closes the files already opened and exits before the transaction
        ' starts, so nothing has been written.
        If status <> bts.OK Then
            WarningMsgBox("Could not open " & ptf.JrnlHdr & "  Status=" & status)
            dataConnection = Nothing
            Exit Sub
        End If
        status = jrnlRowConnection.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, 0)
        If status <> bts.OK Then
            WarningMsgBox("Could not open " & ptf.JrnlRow & "  Status=" & status)
            dataConnection.btClose()
            dataConnection = Nothing
            jrnlRowConnection = Nothing
            Exit Sub
        End If
        status = chartConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Chart, 0)
        If status <> bts.OK Then
            WarningMsgBox("Could not open " & ptf.Chart & "  Status=" & status)
            dataConnection.btClose()
            dataConnection = Nothing
            jrnlRowConnection.btClose()
            jrnlRowConnection = Nothing
            chartConnection = Nothing
            Exit Sub
        End If

        status = customerConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, 0)
        If status <> bts.OK Then
            WarningMsgBox("Could not open " & ptf.Customer & "  Status = " & status)
            chartConnection.btClose()
            chartConnection = Nothing
            dataConnection.btClose()
            dataConnection = Nothing
            jrnlRowConnection.btClose()
            jrnlRowConnection = Nothing
            customerConnection = Nothing
            Exit Sub
        End If

        jrnlHdr.Initialize(dataConnection.ThreadIndex)
        jrnlRow.Initialize(jrnlRowConnection.ThreadIndex)
        chart.Initialize(chartConnection.ThreadIndex)
        customer.Initialize(customerConnection.ThreadIndex)

        ' begin transaction so if error occurs we can reverse updates
        dataConnection.btBeginTransaction(True, 0)

        ' error1 collects any failure for the final abort, tax1 records whether an existing tax
        ' row was rewritten, and otherNRecord is set only when a linked record must also be
        ' corrected.
        error1 = False
        tax1 = False
        otherNRecord = 0
        Dim difference As Decimal
        ' difference is the change in tax: a new tax of 8.25 over an original of 7.50 gives 0.75,
        ' and a lower new tax gives a negative value. Every adjustment below adds or subtracts
        ' this one value.
        difference = gblTotalTax - gblTotalOriginalTax
        dataConnection.SetKeyInt32(gblSelectedNRecord, 0)
        status = dataConnection.btGetEqual(1, 0)
        If status = bts.OK Then
            ' period selects the Debit, Credit, Activity, Sales and Receipts slot touched in the
            ' ledger and customer updates below.
            period = jrnlHdr.Period
            mPosted = jrnlHdr.Posted
            taxCode = jrnlHdr.SalesTaxCode
            'add the tax difference to total and to amount received for invoice payments only
            If jrnlHdr.JournalEx = 9 Then

                ' For a header with JournalEx 9, the difference is added to Amount, and also to
                ' PaidOnInvoice when OrderNumber is not empty.
                jrnlHdr.Amount = jrnlHdr.Amount + difference
                If jrnlHdr.OrderNumber <> "" Then
                    jrnlHdr.PaidOnInvoice = jrnlHdr.PaidOnInvoice + difference
                End If
            Else
                ' Other headers move away from zero by the difference: with a difference of 0.75,
                ' 100.00 becomes 100.75 and -107.50 becomes -108.25.
                If jrnlHdr.Amount >= 0 Then
                    jrnlHdr.Amount = jrnlHdr.Amount + difference
                Else
                    jrnlHdr.Amount = jrnlHdr.Amount - difference
                End If
            End If

            gblTotalAmount = jrnlHdr.Amount
            status = dataConnection.btUpdate(1, 0)
            If status <> bts.OK Then
                error1 = True
            End If
        Else
            error1 = True
            WarningMsgBox("Update: Could not find JrnlHdr record. Status = " & status)
        End If


        'add a new tax line
        'versions 7 and higher display quoted prices with tax included
        'in the Peachtree sales quote register only so adjust the original summary amount
        Dim highLineNo As Short = 0

        ' The scan uses the same key and stop rule as LoadPeachtreeDetail. It records the highest
        ' LineNo for a possible new tax row, rewrites each TrxType 5 row with the negated new tax,
        ' and adds the difference to the LineNo 0 summary row, remembering that row's account for
        ' the receivable update.
        If Not error1 Then
            jrnlRowConnection.SetKeyInt32(gblSelectedNRecord, 0)
            status = jrnlRowConnection.btGetGreaterThanOrEqual(0, 0)
            Dim endOfFile As Boolean = False
            Do Until endOfFile
                If status <> bts.OK Or jrnlRow.NRecord <> gblSelectedNRecord Then
                    'reached end of file or another sales order 
                    endOfFile = True
                Else
                    'Find the high line number for this record
                    If jrnlRow.LineNo > highLineNo Then
                        highLineNo = jrnlRow.LineNo
                    End If
                    If jrnlRow.TrxType = 5 Then
                        'if previous tax record, read the account code because it might change
                        sourceTaxAccountRecord = jrnlRow.AccountIndex
                        ' The field that holds the tax follows the same JournalID 11 and PTVersion
                        ' split as LoadPeachtreeDetail, so the value written is the one read back
                        ' on reload.
                        If jrnlRow.JournalID = 11 Then
                            If PTVersion >= 19 Then
                                jrnlRow.Amount = -gblTotalTax
                            Else
                                jrnlRow.Extension = -gblTotalTax
                            End If
                        ElseIf jrnlHdr.JournalEx = 9 Then

                            ' Return the negative tax amount for a receipt or credit memo applied to an invoice.
                            ' Undo this by adding to this invoice.
                            jrnlRow.Amount = -gblTotalTax
                            ' For JournalEx 9, the tax row's link is kept so that, after the scan,
                            ' the linked record's PaidOnInvoice can be reduced by the same
                            ' difference.
                            otherNRecord = jrnlRow.OtherNRecord 'is a prior credit memo or receipt
                        Else
                            jrnlRow.Amount = -gblTotalTax
                        End If

                        ' btUpdate writes the row the cursor is on, so it must come before
                        ' btGetNext moves on.
                        status = jrnlRowConnection.btUpdate(0, 0)
                        If status <> bts.OK Then
                            error1 = True
                            WarningMsgBox("Update: could not update tax detail.Status = " & status)
                        Else
                            'indicates that a tax detail was found and replaced.'
                            tax1 = True
                        End If
                    ElseIf jrnlRow.LineNo = 0 And jrnlRow.TrxType = 0 Then
                        'before version 7, the total amount was reduced to exclude original tax
                        accountRecordPrevious = jrnlRow.AccountIndex
                        ' The summary amount moves by the difference, so an amount of 107.50 with
                        ' a difference of 0.75 becomes 108.25.
                        jrnlRow.Amount = jrnlRow.Amount + difference
                        status = jrnlRowConnection.btUpdate(0, 0)
                        If status <> bts.OK Then
                            error1 = True
                            WarningMsgBox("Update: could not update summary detail.  Status = " & status)
                        End If
                    End If
                    status = jrnlRowConnection.btGetNext(0, 0)
                End If
            Loop

            ' for some credits and payments, we changed the account total (paid) on the previously unposted transaction. Undo this
            If otherNRecord <> 0 Then
                ' The linked header is read into the shared jrnlHdr buffer and its PaidOnInvoice
                ' is reduced by the difference. The selected header is then read back, and a
                ' failure there sets error1 because the steps below use its fields.
                dataConnection.SetKeyInt32(otherNRecord, 0)
                status = dataConnection.btGetEqual(1, 0)

                If status = bts.OK Then
                    ' The read above reuses the jrnlHdr buffer, so until the selected header is
                    ' read back below, jrnlHdr holds record otherNRecord. The ledger and customer
                    ' steps below read the selected header's JournalEx, JournalID, IDNumber and Amount.
                    jrnlHdr.PaidOnInvoice = jrnlHdr.PaidOnInvoice - difference
                    status = dataConnection.btUpdate(1, 0)
                End If
                dataConnection.SetKeyInt32(gblSelectedNRecord, 0)
                status = dataConnection.btGetEqual(1, 0)
                If status <> bts.OK Then
                    error1 = True
                End If
            End If
        End If

        If Not tax1 Then
            ' When the scan rewrote no tax row, a new one is built in the jrnlRow buffer.
            ' ClearRecord empties whatever the last read left there, and the new row takes the
            ' next line number, such as 5 when the highest existing line is 4, with the negated
            ' new tax as its amount.
            With jrnlRow
                .ClearRecord()
                ' Previous tax line not found. Create tax line using the tax code account from original transaction.
                ' This ensures that we correct the error that the user selected a different tax code than the account setup to track the tax.
                .AccountIndex = GetTaxAccountIndex(taxCode)
                ' The new row's account also becomes the tax account adjusted below.
                sourceTaxAccountRecord = .AccountIndex

                .NRecord = jrnlHdr.NRecord
                .LineNo = highLineNo + 1
                .JournalID = jrnlHdr.JournalID
                .TrxDate = jrnlHdr.TrxDate
                .TrxType = 5
                ' This follows the same split as the reads in LoadPeachtreeDetail: Extension
                ' only for JournalID 11 below PTVersion 19, Amount otherwise.
                If PTVersion >= 19 Or .JournalID <> 11 Then
                    .Amount = -gblTotalTax
                Else
                    .Extension = -gblTotalTax
                End If
                .Description = taxCode
                .CustomerIndex = jrnlHdr.IDNumber
                .TaxCode = taxCode
                .InvoiceNumber = jrnlHdr.Reference
                ' Each inserted row gets a fresh GUID from the connection.
                .GUID = dataConnection.NewGUID
            End With
            status = jrnlRowConnection.btInsert(0)
            If status <> bts.OK Then
                error1 = True
                WarningMsgBox("Insert of new tax line failed. Status = " & status)
            End If
        End If

        'update customer history and subsidiary to reflect tax difference
        If mPosted And (gblSelectedType = "Sales Invoice" Or gblSelectedType = "Sales Credit Memo" Or gblSelectedType = "Receipt") Then
            ' update AR Account
            If Not error1 Then
                ' The receivable account is the account of the LineNo 0 summary row found in the
                ' scan. Chart records are read on key 3 into the one chart buffer shared with the
                ' tax-account step, so this record must be written before that lookup replaces it.
                chartConnection.SetKeyInt32(accountRecordPrevious, 0)
                status = chartConnection.btGetEqual(3, 0)
                If status = bts.OK Then
                    ' AR Account Found. Update it.
                    If jrnlHdr.JournalEx = 9 Then

                        ' Return the negative tax amount for a receipt or credit memo applied to an invoice.
                        ' Undo this by adding to this invoice.

                        If otherNRecord = 0 Then
                            ' For JournalEx 9 with no linked record, a difference of 0.75 adds
                            ' 0.75 to the period's credit and activity; with a linked record,
                            ' debit and activity drop by the difference instead.
                            chart.Credit(period) = chart.Credit(period) + difference
                            chart.Activity(period) = chart.Activity(period) + difference
                        Else

                            ' User has elected to update the accounts receivable for other transactions via credit
                            ' set to receivable due to credit system setup - undo it

                            chart.Debit(period) = chart.Debit(period) - difference
                            chart.Activity(period) = chart.Activity(period) - difference
                        End If
                    Else
                        ' Other journals add the difference to the period's debit and activity, so
                        ' a tax raised by 0.75 adds 0.75 of debit.
                        chart.Debit(period) = chart.Debit(period) + difference
                        chart.Activity(period) = chart.Activity(period) + difference
                    End If
                    status = chartConnection.btUpdate(3, 0)
                    If status <> bts.OK Then
                        error1 = True
                        WarningMsgBox("Update: Could not update AR Account.  Status = " & status)
                    End If
                Else
                    error1 = True
                    WarningMsgBox("Update: Could Not find AR Account.  Status = " & status)
                End If
                'Update customer history and sub-sidiary
                customerConnection.SetKeyInt32(jrnlHdr.IDNumber, 0)
                ' The customer is found by the header's IDNumber on key 4, as in
                ' LoadPeachtreeHeader. jrnlHdr holds the selected header again here, even after a
                ' linked-record read.
                status = customerConnection.btGetEqual(4, 0)
                If status = bts.OK Then
                    ' JournalID 1 moves both Sales and Receipts for the period, while other
                    ' journals move Sales and CurrentBalance. LastInvoiceAmount is set to the
                    ' header amount already adjusted above.
                    If jrnlHdr.JournalID = 1 Then
                        'for Cash sales, change the sales and receipts accumulators for the current period
                        customer.Sales(period) = customer.Sales(period) + difference
                        customer.Receipts(period) = customer.Receipts(period) + difference
                    Else
                        'for accounts receivable, change the sales amount for the current period and the current balance
                        customer.Sales(period) = customer.Sales(period) + difference
                        customer.CurrentBalance = customer.CurrentBalance + difference
                    End If
                    'change the last invoiced amount
                    customer.LastInvoiceAmount = jrnlHdr.Amount
                    status = customerConnection.btUpdate(4, 0)
                    If status <> bts.OK Then
                        error1 = True
                        WarningMsgBox("Update: Could not customer history.  Status = " & status)
                    End If
                Else
                    error1 = True
                    WarningMsgBox("Update: Could Not find customer.  Status = " & status)
                End If
            End If
            'update tax account
            If Not error1 Then

                ' The tax account is either the last existing tax row's account or, for a newly
                ' inserted row, the one from GetTaxAccountIndex. For JournalEx 9 without a link,
                ' Debit and Activity fall by the difference; with a link, Credit and Activity
                ' rise; other journals have Credit and Activity fall.
                chartConnection.SetKeyInt32(sourceTaxAccountRecord, 0)
                status = chartConnection.btGetEqual(3, 0)
                If status = bts.OK Then
                    ' Source Tax Account Found. Update it.
                    If jrnlHdr.JournalEx = 9 Then

                        ' Return the negative tax amount for a receipt or credit memo applied to an invoice.
                        ' Undo this by adding to this invoice.
                        If otherNRecord = 0 Then
                            chart.Debit(period) = chart.Debit(period) - difference
                            chart.Activity(period) = chart.Activity(period) - difference
                        Else

                            ' User has elected to update the accounts receivable for other transactions via credit
                            ' set to receivable due to credit system setup - undo it
                            chart.Credit(period) = chart.Credit(period) + difference
                            chart.Activity(period) = chart.Activity(period) + difference
                        End If
                    Else
                        chart.Credit(period) = chart.Credit(period) - difference
                        chart.Activity(period) = chart.Activity(period) - difference
                    End If
                    status = chartConnection.btUpdate(3, 0)
                    If status <> bts.OK Then
                        error1 = True
                        WarningMsgBox("Update: Could not update AvaTax Account.  Status = " & status)
                    End If
                Else
                    error1 = True
                    WarningMsgBox("Update: Could Not find AvaTax Account.  Status = " & status)
                End If
            End If
        End If


        'complete or abort transaction
        If error1 Then
            ' Abort is issued on the connection that began the transaction, and the form is not
            ' reloaded, so the grid keeps the values it showed before.
            dataConnection.btAbortTransaction()
        Else
            dataConnection.btEndTransaction()
            ' Clear removes rows only and keeps the columns, so SetupLineHeader is not called
            ' again. The reload then shows the tax just written in labelTax and
            ' gblTotalOriginalTax.
            _data.Clear()
            LoadPeachtreeHeader()
            LoadPeachtreeDetail()
        End If

        dataConnection.btClose()
        jrnlRowConnection.btClose()
        chartConnection.btClose()
        customerConnection.btClose()
        dataConnection = Nothing
        jrnlRowConnection = Nothing
        chartConnection = Nothing
        customerConnection = Nothing
        jrnlHdr = Nothing
        jrnlRow = Nothing
        chart = Nothing

    End Sub

    ''' <summary>
    ''' Passes True, so the GetTax request carries Commit set to True.
    ''' </summary>
    Private Sub buttonCommitTax_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DoTax(True)
    End Sub

    Private Sub textCustomerUseType_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' gblSelectedCustomer is set to the matching index before the modal dialog opens, and that
    ''' entry's use code and description are read back after it closes.
    ''' </summary>
    Private Sub textCustomerUseType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles textCustomerUseType.Click
        ' The dialog edits the transaction's own customer, found in gblCustomers by customer ID.
        For x As Integer = 0 To gblNumberOfCustomerRecords - 1
            If gblCustomers(x).CustomerID = labelCustomerID.Text Then
                gblSelectedCustomer = x
                frmCustomerEntityUseCode.ShowDialog()
                textCustomerUseType.Text = gblCustomers(gblSelectedCustomer).EntityUseCode
                lblCustomerUseTypeDescription.Text = gblCustomers(gblSelectedCustomer).CodeDescription
                Exit Sub
            End If
        Next
        ' Reached only when no gblCustomers entry has the label's customer ID.
        MsgBox("Could not find customer" + labelCustomerID.Text)
    End Sub
End Class
End Namespace
