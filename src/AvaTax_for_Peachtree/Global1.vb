' Holds the add-in's shared state as module-level globals, together with the routines that fill
' that state from the company's data files. Each data routine follows the same pattern. It opens a
' file under gblSage50CompanyPath with a Btrieve object and initializes a record accessor with
' that object's ThreadIndex, so the accessor's properties read the record the cursor has just
' fetched. It then positions with SetKey and a get call, copies fields into globals or a return
' value, and closes the file. Results land in arrays paired with record counts, and readers must
' use the two together. A grid column class and small text helpers complete the module.
Namespace AvaTax_for_Peachtree
Module Global1

    Friend gblDebugIt As Boolean = False
    ''' <summary>
    ''' File names joined to the company path by each routine that opens a data file.
    ''' </summary>
    Private ptf As New PublicDefinitions.ptf ' Variable representing File Definitions
    ''' <summary>
    ''' Return codes compared against each Btrieve call; only OK is tested in this module.
    ''' </summary>
    Private bts As New PublicDefinitions.bts ' Variable representing BTrieve File Error Codes
    Friend gblPluginVersion As String = My.Application.Info.Version.ToString

    Friend gblDevelopmentMode As Boolean = True

    Friend gblSage50CompanyPath As String = ""
    Friend gblSage50CompanyName As String = ""
    Friend gblSage50CompanyVersion As String = ""
    Friend gblSage50CompanyCode As String = ""
    Friend gblSage50LastTimestamp As Date = #1/1/1940#

    Friend gblAvalaraURL As String = ""
    Friend gblAvalaraAccount As String = ""
    Friend gblAvalaraKey As String = ""
    Friend gblAvalaraUsername As String = ""
    Friend gblAvalaraPassword As String = ""

    Friend gblAvaTaxRequestTimeout As Short = 100

    Friend gblDisableWarningMessages As Boolean = False

    Friend gblEnableLogging As Boolean = False
    Friend gblLogLevel As String = "NONE"
    Friend gblLogFile As String = "c:\Program Files (x86)\Avalara\Avatax Adapter\Bin\logs"
    Friend gblLogMessages As Boolean = False
    Friend gblLogTransactions As Boolean = False
    Friend gblLogSoap As Boolean = False

    Friend gblAutoUpdate As Boolean = False
    Friend gblShowAutoUpdateResults As Boolean = True
    ''' <summary>
    ''' Filled by GetAmountAndTax for the record in gblSelectedNRecord and reset to zero at the
    ''' start of each call.
    ''' </summary>
    Friend gblTotalTax As Double = 0.0
    Friend gblTotalOriginalTax As Double = 0.0
    Friend gblTotalAmount As Double = 0.0

    Friend gblStatusText As String = ""

    Friend gblAvaTaxTaxCodes() As TaxCode
    Friend gblNumberOfAvaTaxTaxCodeRecords As Integer = 0

    Friend gblCustomTaxCodes() As TaxCode
    Friend gblNumberOfCustomTaxCodeRecords As Integer = 0

    ''' <summary>
    ''' BuildTaxCodeItems sizes this array to all records but counts only the items it keeps, so
    ''' readers must stop at the count rather than the array bound.
    ''' </summary>
    Friend gblItemTaxCodes() As ItemTaxCode
    Friend gblNumberOfItemTaxCodeRecords As Integer = 0
    Friend gblSelectedItemTaxCode As Integer = 0

    Friend gblCustomers() As Customer
    Friend gblNumberOfCustomerRecords As Integer = 0
    Friend gblSelectedCustomer As Integer = 0

    Friend gblTransactions() As Transaction
    Friend gblNTransactions As Integer = 0

    Friend gblCompanyLookup() As CompanyInfo
    Friend gblNumberOfCompanyLookupRecords As Integer = 0
    Friend gblCompanySelectedIndex As Integer = 0
    Friend gblReturnAddressInUppercase As Boolean = False


    Friend gblFormResponse As String = ""
    ''' <summary>
    ''' Record number used by GetAmountAndTax to find the header and rows of the chosen journal
    ''' entry.
    ''' </summary>
    Friend gblSelectedNRecord As Integer = 0
    Friend gblSelectedType As String = ""
    Friend gblSelectedDate As Date = #1/1/1900#
    Friend gblSelectedReference As String = ""
    Friend gblSelectedDescription As String = ""
    Friend gblSelectedDocumentCode As String = ""
    Friend gblSelectedAmount As Double = 0.0
    Friend gblSelectedCustomerPO As String = ""

    ''' <summary>
    ''' Ten slots filled by GetShipMethods from descriptions 1 to 10, so slot k holds description
    ''' k+1; only ShipMethod is written there.
    ''' </summary>
    Friend gblShipOptions(0 To 9) As ShipOption
    Friend gblSelectedShipOption As Integer = 0

    Public Structure TaxCode
        Dim TaxCode As String
        Dim Description As String
    End Structure

    Public Structure ItemTaxCode
        Dim ItemID As String
        Dim TaxCode As String
    End Structure

    Public Structure Customer
        Dim CustomerID As String
        Dim EntityUseCode As String
        Dim CodeDescription As String
    End Structure

    Public Structure ShipOption
        Dim ShipMethod As String
        Dim TaxCode As String
    End Structure

    Public Structure Transaction
        Dim Type As String
        Dim TrxDate As String
        Dim Reference As String
        Dim Customer As String
        Dim Amount As Double
        Dim Tax As Double
        Dim Status As String
        Dim CustomerPO As String
        Dim CustomerIndex As Integer
        Dim NRecord As Integer
        Dim Status2 As String
        Dim DocCode As String
        Dim DocType As String
        Dim Message As String
    End Structure

    Public Structure CompanyInfo
        Dim CompanyPath As String
        Dim CompanyName As String
        Dim CompanyCode As String
        Dim CompanyVersion As String
        Dim Selected As Boolean
        Dim LastTimestamp As Date
    End Structure

    Public Structure AddressRecord
        Dim Name As String
        Dim AddressLine1 As String
        Dim AddressLine2 As String
        Dim City As String
        Dim State As String
        Dim Zipcode As String
        Dim Country As String
        Dim TaxCode As String
    End Structure
    ''' <summary>
    ''' Grid text column that draws cell text with a chosen horizontal alignment and forces
    ''' uppercase entry while editing.
    ''' </summary>
    Friend Class HeaderAndDataAlignColumn
        Inherits System.Windows.Forms.DataGridTextBoxColumn

        Private mTxtAlign As HorizontalAlignment = HorizontalAlignment.Left
        Private mDrawTxt As New StringFormat

        ''' <summary>
        ''' Runs after the base editor is placed, so the alignment and uppercase casing apply to the
        ''' hosted TextBox for this edit.
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
            Me.TextBox.TextAlign = Me.mTxtAlign
            Me.TextBox.CharacterCasing = CharacterCasing.Upper
        End Sub

        ''' <summary>
        ''' Draws the cell itself instead of calling the base Paint: background first, then text, so
        ''' DataAlignment controls where the text goes.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            g.FillRectangle(backBrush, bounds)

            Dim DataText As String
            ' Decimal values use the column's Format string; anything else uses its own ToString,
            ' so a DBNull cell draws as empty text.
            If TypeOf Me.GetColumnValueAtRow(source, rowNum) Is Decimal Then
                DataText = CType(Me.GetColumnValueAtRow(source, rowNum), Decimal).ToString(Me.Format)
            Else
                DataText = Me.GetColumnValueAtRow(source, rowNum).ToString
            End If
            Dim rectTxt As Rectangle = bounds
            ' Insets the text 5 pixels on the left and right so it does not touch the cell
            ' borders.
            rectTxt.Inflate(-5, 0)
            g.DrawString(DataText, Me.TextBox.Font, foreBrush, rectTxt, Me.mDrawTxt)
        End Sub

        Friend Property DataAlignment() As HorizontalAlignment
            Get
                Return Me.mTxtAlign
            End Get
            Set(ByVal Value As HorizontalAlignment)
                Me.mTxtAlign = Value
                If Me.mTxtAlign = HorizontalAlignment.Center Then
                    Me.mDrawTxt.Alignment = StringAlignment.Center
                ElseIf Me.mTxtAlign = HorizontalAlignment.Right Then
                    Me.mDrawTxt.Alignment = StringAlignment.Far
                Else
                    Me.mDrawTxt.Alignment = StringAlignment.Near
                End If
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Loads each customer ID into gblCustomers with an empty entity use code and description. If
    ''' the file fails to open, the array is left as it was and the count becomes 0.
    ''' </summary>
    Friend Sub BuildCustomerEntityUseCodes()
        Dim bt As New Btrieve
        Dim rtn As Integer
        Dim c As New Customers
        Dim I As Integer = 0

        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2)
        If rtn = bts.OK Then
            c.Initialize(bt.ThreadIndex)

            ' Sized from the record count taken at open; the loop walks key 0 from first to last
            ' until a get returns anything but OK.
            ReDim gblCustomers(0 To (bt.NumberOfRecords - 1))

            rtn = bt.btGetFirst(0, 0)
            Do While rtn = bts.OK
                gblCustomers(I).CustomerID = c.CustomerID
                gblCustomers(I).EntityUseCode = ""
                gblCustomers(I).CodeDescription = ""
                I += 1
                rtn = bt.btGetNext(0, 0)
            Loop
            rtn = bt.btClose
            c = Nothing
        End If
        bt = Nothing
        gblNumberOfCustomerRecords = I

    End Sub
    ''' <summary>
    ''' Collects item IDs from the line item file, skipping items whose ItemClass is 2 and inactive
    ''' items; TaxCode starts empty.
    ''' </summary>
    Friend Sub BuildTaxCodeItems()
        Dim rtn As Integer
        Dim bt As New Btrieve
        Dim l As New LineItems
        Dim i As Integer = 0

        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.LineItem, -2)
        If rtn = bts.OK Then
            l.Initialize(bt.ThreadIndex)

            ReDim gblItemTaxCodes(0 To (bt.NumberOfRecords - 1))
            rtn = bt.btGetFirst(0, 0)
            Do While rtn = bts.OK
                If l.ItemClass <> 2 And l.Inactive = False Then
                    gblItemTaxCodes(i).ItemID = l.ItemID
                    gblItemTaxCodes(i).TaxCode = ""
                    i += 1
                End If
                rtn = bt.btGetNext(0, 0)
            Loop

            rtn = bt.btClose
            l = Nothing
        End If
        bt = Nothing
        gblNumberOfItemTaxCodeRecords = i

    End Sub

    ''' <summary>
    ''' Classes 0, 5, 6 and 7 map to the O code, class 4 to the S code, and every other value,
    ''' including 1, 2, 3 and negatives, to the P code.
    ''' </summary>
    Friend Function DefaultTaxCodeForItemClass(ByVal ItemClass As Short) As String

        If ItemClass = 0 Then
            DefaultTaxCodeForItemClass = "O0000000"
            Exit Function
        End If

        If ItemClass = 4 Then
            DefaultTaxCodeForItemClass = "S0000000"
            Exit Function
        End If

        If ItemClass = 5 Or ItemClass = 6 Or ItemClass = 7 Then
            DefaultTaxCodeForItemClass = "O0000000"
            Exit Function
        End If

        DefaultTaxCodeForItemClass = "P0000000"

    End Function
    ''' <summary>
    ''' Reads ship method names from the general-file record with key value 7 into gblShipOptions.
    ''' It does nothing when no company path is set, and any runtime error is reported in a message
    ''' box instead of being passed up.
    ''' </summary>
    Friend Sub GetShipMethods()
        Dim bt As New Btrieve
        Dim dgh As New DefaultShipMethod
        Dim rtn As Integer
        Dim i As Short
        Dim ShipMethod As String

        On Error GoTo ErrorHandler

        If gblSage50CompanyPath = "" Then Exit Sub

        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.General, -2)

        If rtn = bts.OK Then

            dgh.Initialize(bt.ThreadIndex)
            bt.SetKeyInt16(7, 0)
            rtn = bt.btGetEqual(0, 0)

            ' If the record is missing, the existing ship options stay unchanged.
            If rtn = bts.OK Then
                ShipMethod = ""
                For i = 1 To 10
                    ShipMethod = dgh.Description(i)
                    gblShipOptions(i - 1).ShipMethod = ShipMethod
                Next
            End If

            rtn = bt.btClose

            dgh = Nothing

        End If

        Exit Sub

ErrorHandler:
        MsgBox("WebService failed here in Global.GetShipMethods with " & Err.Description, , _
        My.Application.Info.Title)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sets gblTotalAmount from the journal header and gblTotalTax from the first type 5 row for
    ''' gblSelectedNRecord; both stay 0 when a file won't open or nothing matches.
    ''' </summary>
    Friend Sub GetAmountAndTax()
        Dim rtn As Integer
        Dim btHeader As New Btrieve
        Dim btRow As New Btrieve
        Dim h As New JrnlHdr
        Dim r As New JrnlRow
        Dim found As Boolean

        gblTotalAmount = 0.0
        gblTotalTax = 0.0

        rtn = btHeader.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2)
        If rtn = bts.OK Then
            rtn = btRow.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlRow, -2)
            If rtn = bts.OK Then
                h.Initialize(btHeader.ThreadIndex)
                r.Initialize(btRow.ThreadIndex)


                ' Find the Header record
                btHeader.SetKeyInt32(gblSelectedNRecord, 0)
                ' The header lookup uses key 1, on the record number.
                rtn = btHeader.btGetEqual(1, 0)
                If rtn = bts.OK Then
                    gblTotalAmount = h.Amount
                End If


                ' Find the Row record

                btRow.SetKeyInt32(gblSelectedNRecord, 0)
                ' Rows are ordered by record number on key 0, so the scan starts at the first row
                ' for this entry and stops when the number changes, a get fails, or a type 5 row
                ' is found.
                rtn = btRow.btGetGreaterThanOrEqual(0, 0)
                found = False
                Do While found = False
                    If rtn <> bts.OK Or r.NRecord <> gblSelectedNRecord Then
                        found = True
                        Exit Do
                    End If
                    If r.TrxType = 5 Then
                        ' The row amount is negated: a row amount of -7.50 gives a total tax of
                        ' 7.50. Only the first type 5 row counts.
                        gblTotalTax = -r.Amount
                        found = True
                    Else
                        rtn = btRow.btGetNext(0, 0)
                    End If
                Loop

                btHeader.btClose()
                btRow.btClose()
                btHeader = Nothing
                btRow = Nothing
            Else
                btHeader.btClose()
                btHeader = Nothing
                btRow = Nothing
            End If
        Else
            btHeader = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Returns the account index of the single tax authority on a sales tax code, or a negative
    ''' code: -4 code file not opened, -5 code not found, -3 more than one authority, -2 no
    ''' authority or authority not found, -1 authority file not opened.
    ''' </summary>
    Friend Function GetTaxAccountIndex(ByVal SalesTaxCode As String) As Integer
        Dim bt As New Btrieve
        Dim t As New TaxAuthority
        Dim btTaxCode As New Btrieve
        Dim s As New SalesTaxCode
        Dim rtn As Integer
        Dim TaxAuthorityToFind As String = String.Empty
        Dim Result As Integer = 0



        rtn = btTaxCode.btOpen(gblSage50CompanyPath & "\" & ptf.SalesTaxCode, -2)

        If rtn = bts.OK Then

            s.Initialize(btTaxCode.ThreadIndex)

            ' Keys are the text plus a null terminator, so the length is one more than the string,
            ' e.g. a 4-character code gives a 5-byte key.
            btTaxCode.SetKeyString(SalesTaxCode & vbNullChar, CShort(SalesTaxCode.Length + 1), 0)
            rtn = btTaxCode.btGetEqual(0, 0)

            If rtn = bts.OK Then
                ' Only the first two authority slots are checked; a non-empty second slot rejects
                ' the code with -3 even when the first is set.
                If s.Authority(2) <> "" Then
                    Result = -3
                ElseIf s.Authority(1) = "" Then
                    Result = -2
                Else
                    TaxAuthorityToFind = s.Authority(1)
                End If

            Else
                Result = -5
            End If

        Else
            Result = -4
        End If
        ' The code file is closed before the authority file is opened, so only one is open at a
        ' time.
        rtn = btTaxCode.btClose
        btTaxCode = Nothing
        s = Nothing

        If Result < 0 Then Return Result

        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.TaxAuthority, -2)
        If rtn = bts.OK Then

            t.Initialize(bt.ThreadIndex)


            bt.SetKeyString(TaxAuthorityToFind & vbNullChar, CShort(TaxAuthorityToFind.Length + 1), 0)
            rtn = bt.btGetEqual(0, 0)


            If rtn = bts.OK Then
                Result = t.AccountIndex
            Else
                Result = -2
            End If

            rtn = bt.btClose
            bt = Nothing
            t = Nothing

            Return Result
        End If

        bt = Nothing

        Return -1

    End Function
    ''' <summary>
    ''' Returns the header's TrxDate for NRecord, or the default assigned below when the file won't
    ''' open or the record isn't found.
    ''' </summary>
    Friend Function GetTrxDate(ByVal NRecord As Integer) As Date
        Dim bt As New Btrieve
        Dim h As New JrnlHdr
        Dim rtn As Integer

        GetTrxDate = #1/1/1900#

        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2)
        If rtn = bts.OK Then
            h.Initialize(bt.ThreadIndex)

            ' Find the HeaderKey=NRecord
            bt.SetKeyInt32(NRecord, 0)
            rtn = bt.btGetEqual(1, 0)
            If rtn = bts.OK Then
                GetTrxDate = h.TrxDate
            End If

            bt.btClose()
            h = Nothing

        End If
        bt = Nothing

    End Function

    ''' <summary>
    ''' Shows Text unless warnings are turned off through gblDisableWarningMessages.
    ''' </summary>
    Friend Sub WarningMsgBox(ByVal Text As String)
        If Global1.gblDisableWarningMessages = True Then Exit Sub
        MsgBox(Text)
    End Sub
    ''' <summary>
    ''' Each call replaces the previous NotepadText.txt in the application folder and then opens it.
    ''' </summary>
    Friend Sub DisplayText(ByVal myText As String)
        Dim filePath As String

        filePath = My.Application.Info.DirectoryPath & "\NotepadText.txt"

        If (IO.File.Exists(filePath)) Then
            IO.File.Delete(filePath)
        End If


        ' Create a new text file. The StreamWriter object will create a new file
        ' because no file currently exists at the specified location.
        Dim myWriter As IO.StreamWriter = IO.File.CreateText(filePath)

        ' Write a string of text to the text file.
        myWriter.Write(myText)

        ' Close the StreamWriter object so the file is not locked.
        myWriter.Close()


        ' Starting a file path runs the program associated with .txt files; the call returns
        ' without waiting for that program.
        System.Diagnostics.Process.Start(filePath)
    End Sub
    ''' <summary>
    ''' Adds one to the numeric suffix of NumberText. Empty gives 1; INV0099 gives INV100, because
    ''' the suffix goes through Val and loses its leading zeros; 0099 gives 100; ABC gives ABC1.
    ''' </summary>
    Public Function IncrementNumber(ByVal NumberText As String) As String
        Dim counter As Integer = 0
        Dim Result As String = ""
        Dim lenNumberText As Integer

        lenNumberText = Len(NumberText)
        If lenNumberText = 0 Then
            Result = "1"
        Else
            ' Starting from the end, find the first non-numeric character
            counter = lenNumberText
            While counter >= 1
                If IsNumeric(Mid(NumberText, counter, 1)) = False Then
                    Exit While
                End If
                counter -= 1
            End While
            ' counter now holds the position of the last non-digit: 0 means the text is all
            ' digits, and the full length means it ends in a non-digit.
            If counter = 0 Then
                Result = Format(Val(NumberText) + 1, "")
            ElseIf counter = lenNumberText Then
                Result = NumberText + "1"
            Else
                Result = Left(NumberText, counter) + Format(Val(Right(NumberText, lenNumberText - counter)) + 1, "")
            End If
        End If
        IncrementNumber = Result
    End Function

    ''' <summary>
    ''' Finds the next invoice number that no journal header uses under key 4, stores it back in the
    ''' general record and returns it. It returns an empty string when a file fails to open or the
    ''' update fails.
    ''' </summary>
    Function NextInvoiceNumber() As String
        Dim bt As New Btrieve
        Dim lnH As New DefaultCustomerData
        Dim bth As New Btrieve
        Dim jh As New JrnlHdr
        ' These local instances shadow the module-level bts and ptf of the same names.
        Dim bts As New PublicDefinitions.bts
        Dim ptf As New PublicDefinitions.ptf
        Dim rtn As Integer
        Dim Result As String = ""


        rtn = bth.btOpen(gblSage50CompanyPath & "\" & ptf.JrnlHdr, -2)
        If rtn <> bts.OK Then
            bth = Nothing
            Return Result
        End If

        ' Opened with mode 0, unlike the -2 used by every other open in this module; this file is
        ' updated below.
        rtn = bt.btOpen(gblSage50CompanyPath & "\" & ptf.General, 0)
        If rtn <> bts.OK Then
            bth.btClose()
            bth = Nothing
            bt = Nothing
            Return Result
        End If

        jh.Initialize(bth.ThreadIndex)

        lnH.Initialize(bt.ThreadIndex)

        ' Positions on the general record whose key is 1; its NextInvoiceNumber is the starting
        ' value.
        bt.SetKeyInt16(1, 0)

        rtn = bt.btGetEqual(0, 0)
        Result = lnH.NextInvoiceNumber

        ' The stored value is always incremented at least once. A stored INV0099 yields the
        ' candidate INV100, and if a header already uses INV100 the loop tries INV101, stopping at
        ' the first number whose lookup fails.
        Do While rtn = bts.OK
            Result = IncrementNumber((Result))
            bth.SetKeyString(Result & vbNullChar, CShort(Result.Length + 1), 0)
            rtn = bth.btGetEqual(4, 0)
        Loop


        lnH.NextInvoiceNumber = Result
        ' Writes the chosen number into the general record so the next call starts from it.
        rtn = bt.btUpdate(0, 0)
        If rtn <> bts.OK Then
            Result = ""
        End If

        bt.btClose()
        bt = Nothing
        lnH = Nothing
        bth.btClose()
        bth = Nothing
        jh = Nothing
        Return Result

    End Function

End Module
End Namespace
