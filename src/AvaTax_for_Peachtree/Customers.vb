' Exposes one customer record of an open company as COM-visible typed properties that read and
' write fixed-width fields inside a per-company record buffer chosen by pbIndex. Initialize must
' run first: it stores the company index, reads that company's PeachtreeVersion from ThreadArray
' and calls SetVersionData, which fills the offset fields with the byte positions of that
' version's record layout. Each property passes pbIndex and one of those offsets, sometimes plus a
' computed step, to a shared Get/Put helper picked by data type: string with width, amount, Int16,
' Int32, Int64, byte boolean, date or GUID. ClearRecord empties the buffer and writes zero into
' the amount fields so a new record starts from known values. Offsets, string widths and the
' amount width all vary by version, so any layout change belongs in SetVersionData.
Imports AvaTax_for_Peachtree
Namespace AvaTax_for_Peachtree
''' <summary>
''' The three GUIDs given to ComClass fix the class, interface and event identities that COM clients
''' register against, so changing them breaks existing callers.
''' </summary>
<Microsoft.VisualBasic.ComClass("0AF698BC-A55D-43ab-9FA4-F43D8E8E82C5", _
"D1D7A720-8E53-40e2-82E2-1C3F020943CF", "636CAB43-02AB-43b7-9F64-0DD46A74D3CB")> _
Public Class Customers
    'The parameter for the Initialize function is the index of the company
    'in the array of open companies.
    Private pbIndex As Short
    ''' <summary>
    ''' Holds the PeachtreeVersion copied in Initialize. SetVersionData, CCNumber and
    ''' CustomerAccountNumber all test it with lower bounds, so a fractional version such as 18.5
    ''' takes the branch for 18.
    ''' </summary>
    Private ptVersion As Double
    ''' <summary>
    ''' Returns False for a negative index without calling SetVersionData, so the offsets are not
    ''' set for that company; properties and ClearRecord should only be used after a True return.
    ''' Calling Initialize again with another index re-derives every offset from that company's
    ''' version.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        pbIndex = pbNumber
        If pbIndex < 0 Then
            Return False
        Else
            ' The version must be read before SetVersionData, because every branch there tests
            ' ptVersion.
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            SetVersionData()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each o-field is a byte offset from the start of the record buffer, set by SetVersionData. -1
    ''' is assigned to fields that the active layout gives no position. Amount fields span
    ''' oAmountLength bytes and string fields span the width passed by their property.
    ''' </summary>
    Private oBillPresentment As Short
    Private oBillToAddresses As Short
    Private oCardholderAddress As Short
    Private oCCExpirationDate As Short
    Private oCCMaskedNumber As Short
    Private oCCNumber As Short
    Private oCCStoredAcctRef As Short
    Private oChargeFinanceCharges As Short
    Private oCODTerms As Short
    Private oContact As Short
    Private oCreditLimit As Short
    Private oCreditStatus As Short
    Private oCreditStatusMsg As Short
    Private oCurrentBalance As Short
    Private oCustomerBillToName As Short
    Private oCustomerId As Short
    Private oCustomerSinceDate As Short
    Private oCustomerType As Short
    Private oCustomFields As Short
    Private oDaysToPayInvoices As Short
    Private oDefCashAccountNumber As Short
    Private oDiscountDays As Short
    Private oDiscountPercent As Short
    Private oDueAtEndOfMonth As Short
    Private oDueOnDayOfNextMonth As Short
    Private oEmail As Short
    Private oEmpRecordNumber As Short
    Private oFax As Short
    Private oFlagsFormDelivery As Short
    Private oFlagsFormDelivery2 As Short
    Private oGLAccountNumber As Short
    Private oGLSalesAccount As Short
    Private oGUID As Short

    Private oInactive As Short
    Private oIndex As Short
    Private oLastInvoiceDate As Short
    Private oLastInvoiceAmount As Short
    Private oLastPaymentDate As Short
    Private oLastPaymentAmount As Short
    Private oLastStatementDate As Short
    Private oLastUpdateCounter As Short
    Private oLastSavedAt As Short
    Private oNetDueDays As Short
    Private oNumOfPaidInvoices As Short
    Private oOpenPONumber As Short
    Private oOurAccount As Short
    Private oPaymentAccount As Short
    Private oPaymentDefaultData As Short
    Private oPaymentMethod As Short
    Private oPrepaidTerms As Short
    Private oPricingLevel As Short
    Private oProspect As Short
    Private oReceipts As Short
    Private oResaleNumber As Short

    Private oSales As Short
    Private oSalesRepID As Short
    Private oShipToAddresses As Short
    Private oShipVia As Short
    Private oTelephone1 As Short
    Private oTelephone2 As Short
    Private oUnknown2 As Short
    Private oUnused1 As Short
    Private oUseReceiptWindowsSettingsNot As Short
    Private oUseStandardTerms As Short
    Private oWeb As Short
    Private oWhichShipVia As Short
    ''' <summary>
    ''' Width in bytes of one stored amount: 8 below version 13, 12 for 13 to 18, and 20 from 19. It
    ''' is also the stride used to step through the 42-entry Sales and Receipts arrays.
    ''' </summary>
    Private oAmountLength As Short
    'Many attributes just return the fields data.
    Public Function ClearRecord() As Short

        ' ClearBuffer runs first. Afterwards the five single amounts and all 84 array slots get an
        ' explicit 0 through PutAmount, so amount fields hold PutAmount's own encoding of zero.
        ' The function always returns 0.
        ClearBuffer(pbIndex)
        'Initialize the values in case they are blank.
        'Set so the values do not inherit the previous record
        'causing my save routine to complain


        PutAmount(pbIndex, oCreditLimit, 0)
        PutAmount(pbIndex, oCurrentBalance, 0)
        PutAmount(pbIndex, oDiscountPercent, 0)
        PutAmount(pbIndex, oLastInvoiceAmount, 0)
        PutAmount(pbIndex, oLastPaymentAmount, 0)
        Dim X As Short
        ' X runs from 0 to 41, which gives 42 slots each for Receipts and Sales. Slot X sits at
        ' base + X * oAmountLength; for example, at version 13 the last Sales slot is at 178 + 41
        ' * 12 = 670 and ends at 682, where Receipts begins.
        For X = 0 To 41
            PutAmount(pbIndex, CShort(oReceipts + (X * oAmountLength)), 0)
            PutAmount(pbIndex, CShort(oSales + (X * oAmountLength)), 0)
        Next
        Return 0
    End Function

    Public Property BillPresentment() As Boolean
        Get
            ' Boolean flags take one byte each; at version 13, BillPresentment is at 1903 and
            ' PaymentDefaultData starts right after it at 1904.
            Return GetBooleanFromByte(pbIndex, oBillPresentment)
        End Get

        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oBillPresentment, value)
        End Set
    End Property

    Public Property CardholderAddress1() As String
        Get
            ' Cardholder fields are positions inside the address block at oCardholderAddress, with
            ' the osAddress values giving the place within the block. The widths used here (31,
            ' 31, 21, 16, 3, 13 and osAddressNameSize) must match that block. From version 13
            ' through 21 the block spans 155 bytes, for example 1908 to 2063 at version 13.
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressAddr1), 31)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressAddr1), value, 31)
        End Set
    End Property

    Public Property CardholderAddress2() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressAddr2), 31)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressAddr2), value, 31)
        End Set
    End Property

    Public Property CardholderCity() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressCity), 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressCity), value, 21)
        End Set
    End Property

    Public Property CardholderCountry() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressCountry), 16)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressCountry), value, 16)
        End Set
    End Property

    Public Property CardholderName() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressName), osAddressNameSize)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressName), value, osAddressNameSize)
        End Set
    End Property

    Public Property CardholderState() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressState), 3)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressState), value, 3)
        End Set
    End Property

    Public Property CardholderZipcode() As String
        Get
            Return GetString(pbIndex, CShort(oCardholderAddress + osAddressZipcode), 13)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, CShort(oCardholderAddress + osAddressZipcode), value, 13)
        End Set
    End Property

    Public Property CCExpirationDate() As Date
        Get
            ' Dates go through GetBTDate and take 4 bytes in every layout; at version 13,
            ' CustomerSinceDate runs from 174 to 178, where Sales begins.
            Return GetBTDate(pbIndex, oCCExpirationDate)
        End Get
        Set(ByVal value As Date)
            PutBTDate(pbIndex, oCCExpirationDate, value)
        End Set
    End Property

    Public Property CCMaskedNumber() As String
        Get
            ' A 31-character field, placed only from version 18 (2791 to 2822 at version 19 and
            ' later); older layouts set the offset to -1.
            Return GetString(pbIndex, oCCMaskedNumber, 31)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCCMaskedNumber, value, 31)
        End Set
    End Property

    Public Property CCNumber() As String
        Get
            ' Outside versions 10 to 17 the getter returns an empty string without touching the
            ' buffer, and the setter drops the value silently. At version 13 the number occupies
            ' 2063 to 2094, just before CCExpirationDate.
            If ptVersion >= 10 And ptVersion <= 17 Then
                Return GetString(pbIndex, oCCNumber, 31)
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            'Only versions 10 through 17 store the card number
            If ptVersion >= 10 And ptVersion <= 17 Then
                PutString(pbIndex, oCCNumber, value, 31)
            End If
        End Set
    End Property

    Public Property CCStoredAcctRef() As String
        Get
            ' A 16-byte reference, placed from version 18 at 2775 to 2791 in the 19 and 21
            ' layouts, just before CCMaskedNumber.
            Return GetString(pbIndex, oCCStoredAcctRef, 16)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCCStoredAcctRef, value, 16)
        End Set
    End Property

    Public Property ChargeFinanceCharges() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oChargeFinanceCharges)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oChargeFinanceCharges, value)
        End Set
    End Property

    Public Property CODTerms() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oCODTerms)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oCODTerms, value)
        End Set
    End Property

    Public Property Contact() As String
        Get
            ' Contact starts at 30 in every layout and runs 21 bytes, up to Telephone1 at 51.
            Return GetString(pbIndex, oContact, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oContact, value, 21)
        End Set
    End Property

    Public Property CreditLimit() As Double
        Get
            ' Amounts occupy oAmountLength bytes; at version 21, CreditLimit runs from 1942 to
            ' 1962 (20 bytes), and the next field, ChargeFinanceCharges, starts at 1962.
            Return GetAmount(pbIndex, oCreditLimit)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oCreditLimit, value)
        End Set
    End Property

    Public Property CreditStatus() As Integer
        Get
            ' A 4-byte code whose values 0 to 4 are labelled by CreditStatusDescription. It is
            ' placed from version 12; the 11 layout and older set the offset to -1.
            Return GetInt32(pbIndex, oCreditStatus)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oCreditStatus, value)
        End Set
    End Property

    Public Property CreditStatusMsg() As String
        Get
            ' A 251-character message placed only in the version 21 layout; older versions keep
            ' the -1 preset at the top of SetVersionData.
            Return GetString(pbIndex, oCreditStatusMsg, 251)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCreditStatusMsg, value, 251)
        End Set
    End Property

    Public ReadOnly Property CreditStatusDescription(CreditStatus As Integer) As String
        Get
            ' Does not read the buffer. It maps the code passed in, such as the CreditStatus
            ' value, to a label: for example, 3 gives "Hold Over Limit". Any code outside 0 to 4,
            ' negative ones included, yields String.Empty.
            Select Case CreditStatus
                Case 0
                    Return "No Credit Limit"
                Case 1
                    Return "Notify Over Limit"
                Case 2
                    Return "Always Notify"
                Case 3
                    Return "Hold Over Limit"
                Case 4
                    Return "Always Hold"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    Public Property CurrentBalance() As Double
        Get
            Return GetAmount(pbIndex, oCurrentBalance)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oCurrentBalance, value)
        End Set
    End Property

    Public Property CustomerAccountNumber() As String
        Get
            ' The width is 26 from version 13 because Unused1 moved from 135 to 140, leaving 114
            ' to 140 for this field; earlier layouts have only 114 to 135, which is 21 bytes. The
            ' setter must compute the same width so that writes don't spill into Unused1.
            Dim lnglength As Short
            If ptVersion >= 13 Then
                lnglength = 26
            Else
                lnglength = 21
            End If
            Return GetString(pbIndex, oOurAccount, lnglength)
        End Get
        Set(ByVal value As String)
            Dim lnglength As Short
            If ptVersion >= 13 Then
                lnglength = 26
            Else
                lnglength = 21
            End If
            PutString(pbIndex, oOurAccount, value, lnglength)
        End Set
    End Property

    Public Property CustomerBillToName() As String
        Get
            ' A 40-byte name placed from version 13; at version 21 it runs from 1996 to 2036,
            ' where CustomFields begins. Layouts below 13 set it to -1 and hold bill-to and
            ' ship-to address blocks instead.
            Return GetString(pbIndex, oCustomerBillToName, 40)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCustomerBillToName, value, 40)
        End Set
    End Property

    Public Property CustomerID() As String
        Get
            ' CustomerID is at offset 0 in every layout and runs 21 bytes, up to CustomerType at
            ' 21.
            Return GetString(pbIndex, oCustomerId, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCustomerId, value, 21)
        End Set
    End Property

    Public Property CustomerSinceDate() As Date
        Get
            Return GetBTDate(pbIndex, oCustomerSinceDate)
        End Get
        Set(ByVal value As Date)
            PutBTDate(pbIndex, oCustomerSinceDate, value)
        End Set
    End Property

    Public Property CustomerType() As String
        Get
            ' Nine bytes, from 21 up to Contact at 30, in every layout.
            Return GetString(pbIndex, oCustomerType, 9)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oCustomerType, value, 9)
        End Set
    End Property

    Public Property CustomField(ByVal Index As Short) As String
        Get
            Dim XI As Short
            ' Index goes through LimitRange with bounds 1 and 5 and then becomes zero-based,
            ' selecting one of five 41-byte slots that total 205 bytes. At version 21 the block
            ' spans 2036 to 2241, and slot 3 starts at 2036 + 2 * 41 = 2118.
            XI = LimitRange(1, 5, Index) - 1
            Return GetString(pbIndex, CShort(oCustomFields + (XI * 41)), 41)
        End Get
        Set(ByVal value As String)
            Dim XI As Short
            XI = LimitRange(1, 5, Index) - 1
            PutString(pbIndex, CShort(oCustomFields + (XI * 41)), value, 41)
        End Set
    End Property

    Public Property DaysToPayInvoices() As Integer
        Get
            ' A 4-byte value placed from version 16; layouts for 13 to 15 and older set it to -1.
            Return GetInt32(pbIndex, oDaysToPayInvoices)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDaysToPayInvoices, value)
        End Set
    End Property

    Public Property DiscountDays() As Short
        Get
            ' Int16 fields take 2 bytes; at version 21, NetDueDays is at 1918, DiscountDays at
            ' 1920 and DiscountPercent at 1922.
            Return GetInt16(pbIndex, oDiscountDays)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oDiscountDays, value)
        End Set
    End Property

    Public Property DiscountPercent() As Double
        Get
            Return GetAmount(pbIndex, oDiscountPercent)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oDiscountPercent, value)
        End Set
    End Property

    Public Property DueAtEndOfMonth() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oDueAtEndOfMonth)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oDueAtEndOfMonth, value)
        End Set
    End Property

    Public Property DueOnDayOfNextMonth() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oDueOnDayOfNextMonth)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oDueOnDayOfNextMonth, value)
        End Set
    End Property

    Public Property EMail() As String
        Get
            Return GetString(pbIndex, oEmail, 65)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oEmail, value, 65)
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return GetString(pbIndex, oFax, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oFax, value, 21)
        End Set
    End Property

    Public Property FormOptionsBatchDeliveryMethod() As Integer
        Get
            ' oFlagsFormDelivery packs two options: the bit of value 1 is the batch delivery
            ' method and the bit of value 4 is the e-mail-sales-rep flag. This getter masks down
            ' to the low bit, so it returns only 0 or 1.
            Return GetInt32(pbIndex, _
                oFlagsFormDelivery) And 1
        End Get
        Set(ByVal value As Integer)
            Dim x As Integer
            ' The Int32 is rebuilt from only the low bit of value and the stored bit of value 4,
            ' so every other stored bit is cleared. For example, with 7 stored, setting 0 writes 0
            ' + 4 = 4.
            x = (value And 1) + (GetInt32(pbIndex, _
                oFlagsFormDelivery) And 4)
            PutInt32(pbIndex, oFlagsFormDelivery, x)
        End Set
    End Property

    Public Property FormOptionsEmailSalesRep() As Boolean
        Get
            ' The bit of value 4 is inverted: when it is set the property reads False, and when it
            ' is clear it reads True.
            Return (GetInt32(pbIndex, _
                oFlagsFormDelivery) And 4) = 0
        End Get
        Set(ByVal value As Boolean)
            Dim x As Integer
            ' Keeps only the stored low bit and adds 4 when value is False, so any other bits are
            ' dropped. For example, with 5 stored, setting True writes 1.
            x = GetInt32(pbIndex, oFlagsFormDelivery) And 1
            If Not value Then x = x + 4
            PutInt32(pbIndex, oFlagsFormDelivery, x)
        End Set
    End Property

    Public Property FormOptionsReplaceItemIDWith() As Integer
        Get
            ' Passes the whole Int32 through without masking; it is placed from version 13, and
            ' older layouts set it to -1.
            Return GetInt32(pbIndex, _
                oFlagsFormDelivery2)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oFlagsFormDelivery2, value)
        End Set
    End Property

    Public Property GLCashAccountID() As String
        Get
            Return GetString(pbIndex, oPaymentAccount, 16)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oPaymentAccount, value, 16)
        End Set
    End Property

    Public Property GLCashAccountIndex() As Integer
        Get
            ' A 4-byte account index placed from version 11, at 3343 in the 11 layout and 2123 in
            ' the 13 layout.
            Return GetInt32(pbIndex, oDefCashAccountNumber)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDefCashAccountNumber, value)
        End Set
    End Property

    Public Property GLSalesAccountID() As String
        Get
            ' Below version 11 the sales account is a 16-character ID at 137 to 153. From version
            ' 11 the same start holds a 4-byte index read by GLSalesAccountIndex (137 to 141, then
            ' GUID at 141). Each layout sets the other offset to -1.
            Return GetString(pbIndex, oGLSalesAccount, 16)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oGLSalesAccount, value, 16)
        End Set
    End Property

    Public Property GLSalesAccountIndex() As Integer
        Get
            Return GetInt32(pbIndex, oGLAccountNumber)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oGLAccountNumber, value)
        End Set
    End Property

    Public Property GUID() As String
        Get
            ' Sixteen bytes, from 146 to 162 in the layouts from 13 onward. Only the branches for
            ' version 11 and later assign it; older versions keep the -1 preset.
            Return GetGUID(pbIndex, oGUID)
        End Get
        Set(ByVal value As String)
            PutGuid(pbIndex, oGUID, value)
        End Set
    End Property

    Public Property Inactive() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oInactive)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oInactive, value)
        End Set
    End Property

    Public Property Index() As Integer
        Get
            ' This is the record's own 4-byte Index field, which is unrelated to pbIndex; at
            ' version 21 it spans 2355 to 2359, just before WebSite.
            Return GetInt32(pbIndex, oIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oIndex, value)
        End Set
    End Property

    Public Property LastInvoiceDate() As Date
        Get
            Return GetBTDate(pbIndex, oLastInvoiceDate)
        End Get
        Set(ByVal value As Date)
            PutBTDate(pbIndex, oLastInvoiceDate, value)
        End Set
    End Property

    Public Property LastInvoiceAmount() As Double
        Get
            Return GetAmount(pbIndex, oLastInvoiceAmount)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oLastInvoiceAmount, value)
        End Set
    End Property

    Public Property LastPaymentDate() As Date
        Get
            Return GetBTDate(pbIndex, oLastPaymentDate)
        End Get
        Set(ByVal value As Date)
            PutBTDate(pbIndex, oLastPaymentDate, value)
        End Set
    End Property

    Public Property LastPaymentAmount() As Double
        Get
            Return GetAmount(pbIndex, oLastPaymentAmount)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oLastPaymentAmount, value)
        End Set
    End Property

    Public Property LastSavedAt() As String
        Get
            ' The value is stored as an 8-byte Int64 from 2879 to 2887, placed only at version 21,
            ' and is converted to text by TimestampToDatetime.
            Return TimestampToDatetime(GetInt64(pbIndex, oLastSavedAt))
        End Get
        Set(ByVal value As String)
            Dim temp As Int64
            ' temp starts at 0 and is handed to DatetimeToTimestamp along with the text; whatever
            ' temp holds afterwards is what gets written.
            DatetimeToTimestamp(value, temp)
            PutInt64(pbIndex, oLastSavedAt, temp)
        End Set
    End Property

    Public Property LastStatementDate() As Date
        Get
            Return GetBTDate(pbIndex, oLastStatementDate)
        End Get
        Set(ByVal value As Date)
            PutBTDate(pbIndex, oLastStatementDate, value)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            ' A 4-byte counter placed from version 11; layouts below 11 set it to -1.
            Return GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oLastUpdateCounter, value)
        End Set
    End Property

    Public Property NetDueDays() As Short
        Get
            Return GetInt16(pbIndex, oNetDueDays)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oNetDueDays, value)
        End Set
    End Property

    Public Property NumOfPaidInvoices() As Integer
        Get
            ' A 4-byte count placed from version 16, at 2143 in the 16 and 17 layouts; earlier
            ' layouts set it to -1.
            Return GetInt32(pbIndex, oNumOfPaidInvoices)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oNumOfPaidInvoices, value)
        End Set
    End Property

    Public Property OpenPONumber() As String
        Get
            Return GetString(pbIndex, oOpenPONumber, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oOpenPONumber, value, 21)
        End Set
    End Property

    Public Property PaymentDefaultData() As Integer
        Get
            Return GetInt32(pbIndex, oPaymentDefaultData)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oPaymentDefaultData, value)
        End Set
    End Property

    Public Property PaymentMethod() As String
        Get
            Return GetString(pbIndex, oPaymentMethod, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oPaymentMethod, value, 21)
        End Set
    End Property

    Public Property PrepaidTerms() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrepaidTerms)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrepaidTerms, value)
        End Set
    End Property

    Public Property PricingLevel() As Short
        Get
            ' Two bytes, from 2288 to 2290 at version 21, where EMail begins.
            Return GetInt16(pbIndex, oPricingLevel)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oPricingLevel, value)
        End Set
    End Property

    Public Property Prospect() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oProspect)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oProspect, value)
        End Set
    End Property

    Public Property Receipts(ByVal Index As Short) As Double
        Get
            Dim XI As Short
            ' Index goes through LimitRange with bounds 0 and 41 before being scaled by
            ' oAmountLength. For example, index 2 at version 19 reads 1026 + 2 * 20 = 1066.
            ' Receipts begins right after the 42 Sales slots, since 186 + 42 * 20 = 1026.
            XI = LimitRange(0, 41, Index)
            Return GetAmount(pbIndex, CShort(oReceipts + (XI * oAmountLength)))
        End Get
        Set(ByVal value As Double)
            Dim XI As Short
            XI = LimitRange(0, 41, Index)
            PutAmount(pbIndex, CShort(oReceipts + (XI * oAmountLength)), value)
        End Set
    End Property

    Public Property ResaleNumber() As String
        Get
            Return GetString(pbIndex, oResaleNumber, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oResaleNumber, value, 21)
        End Set
    End Property

    Public Property Sales(ByVal Index As Short) As Double
        Get
            Dim XI As Short
            XI = LimitRange(0, 41, Index)
            ' At version 11, index 41 addresses 169 + 41 * 8 = 497, the last slot, which ends at
            ' 505 where Receipts starts.
            Return GetAmount(pbIndex, CShort(oSales + (XI * oAmountLength)))
        End Get
        Set(ByVal value As Double)
            Dim XI As Short
            XI = LimitRange(0, 41, Index)
            PutAmount(pbIndex, CShort(oSales + (XI * oAmountLength)), value)
        End Set
    End Property

    Public Property SalesRepID() As String
        Get
            ' A 21-character ID placed only below version 11, at 2764 to 2785 in the 9 and 10
            ' layout. From version 11 the layout holds a 4-byte employee index at 2768 instead,
            ' which SalesRepEmployeeIndex reads.
            Return GetString(pbIndex, oSalesRepID, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oSalesRepID, value, 21)
        End Set
    End Property

    Public Property SalesRepEmployeeIndex() As Integer
        Get
            Return GetInt32(pbIndex, oEmpRecordNumber)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oEmpRecordNumber, value)
        End Set
    End Property

    ''' <summary>
    ''' A 2-byte code placed only below version 13 (2793 to 2795 in the 11 layout). From 13 on,
    ''' oShipVia is -1 and the ship method is a 21-character string at oWhichShipVia, read by
    ''' ShipVia.
    ''' </summary>
    Public Property ShipViaCode() As Short
        Get
            'this is a collection of valid ShipVia's
            Return GetInt16(pbIndex, oShipVia)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oShipVia, value)
        End Set
    End Property

    Public Property ShipVia() As String
        Get
            ' Twenty-one characters, from 2266 to 2287 at version 21; layouts below 13 set
            ' oWhichShipVia to -1.
            Return GetString(pbIndex, oWhichShipVia, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oWhichShipVia, value, 21)
        End Set
    End Property

    Public Property Telephone1() As String
        Get
            Return GetString(pbIndex, oTelephone1, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oTelephone1, value, 21)
        End Set
    End Property

    Public Property Telephone2() As String
        Get
            Return GetString(pbIndex, oTelephone2, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oTelephone2, value, 21)
        End Set
    End Property

    Public Property Unknown2(ByVal Index As Short) As Byte
        Get
            Dim XI As Short
            ' LimitRange with bounds 1 and 7, then made zero-based, selects one of seven single
            ' bytes; at version 19 and later these run from 1967 to 1974, where Inactive sits.
            XI = LimitRange(1, 7, Index) - 1
            Return GetByte(pbIndex, CShort(oUnknown2 + XI))
        End Get
        Set(ByVal value As Byte)
            Dim XI As Short
            XI = LimitRange(1, 7, Index) - 1
            PutByte(pbIndex, CShort(oUnknown2 + XI), value)
        End Set
    End Property

    Public Property Unused1() As Byte
        Get
            ' A single byte, at 140 in the layouts from 13 onward and at 135 below 13.
            Return GetByte(pbIndex, oUnused1)
        End Get
        Set(ByVal value As Byte)
            PutByte(pbIndex, oUnused1, value)
        End Set
    End Property

    Public Property UseReceiptWindowsSettingNot() As Integer
        Get
            ' Four bytes, from 2826 to 2830 in the layouts from 18 onward; it is placed from
            ' version 10 and set to -1 below that.
            Return GetInt32(pbIndex, oUseReceiptWindowsSettingsNot)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oUseReceiptWindowsSettingsNot, value)
        End Set
    End Property

    Public Property UseStandardTerms() As Boolean
        Get
            ' A single byte, at 141 from version 13 and at 136 below it.
            Return GetBooleanFromByte(pbIndex, oUseStandardTerms)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oUseStandardTerms, value)
        End Set
    End Property

    Public Property WebSite() As String
        Get
            ' A 256-character field placed from version 8; at version 21 it spans 2359 to 2615,
            ' where BillPresentment begins.
            Return GetString(pbIndex, oWeb, 256)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oWeb, value, 256)
        End Set
    End Property

    ''' <summary>
    ''' Chooses one layout by testing ptVersion from the highest threshold down: 21, 19, 18, 13, 11,
    ''' 9, then everything older. Inner tests split some branches further at 16, 12, 10 and 8. Each
    ''' branch assigns most offsets directly, and the amount width and address offsets are set after
    ''' the branch, so this must finish before any accessor or ClearRecord call.
    ''' </summary>
    Private Sub SetVersionData()
        ' These three are preset to -1 because only some branches place them: LastSavedAt and
        ' CreditStatusMsg only in the version 21 branch, and GUID only from version 11.
        oLastSavedAt = -1
        oCreditStatusMsg = -1
        oGUID = -1
        If ptVersion >= 21 Then
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 140
            oUseStandardTerms = 141
            oGLAccountNumber = 142
            oGUID = 146
            ' From version 19 amounts are 20 bytes wide: CurrentBalance spans 162 to 182, Sales
            ' runs 186 + 42 * 20 = 1026 (the start of Receipts), and 1026 + 840 = 1866 is where
            ' LastInvoiceDate begins.
            oCurrentBalance = 162 '20
            oCustomerSinceDate = 182
            oSales = 186 ' 42 items c 20 bytes
            oReceipts = 1026 '42 items c 20 bytes
            oLastInvoiceDate = 1866
            oLastInvoiceAmount = 1870 '20
            oLastPaymentDate = 1890
            oLastPaymentAmount = 1894 '20
            oLastStatementDate = 1914
            oNetDueDays = 1918
            oDiscountDays = 1920
            oDiscountPercent = 1922 '20
            oCreditLimit = 1942 '20
            oChargeFinanceCharges = 1962
            oCODTerms = 1963
            oPrepaidTerms = 1964
            oDueOnDayOfNextMonth = 1965
            oDueAtEndOfMonth = 1966
            oUnknown2 = 1967 '7 bytes?
            oInactive = 1974
            oTelephone2 = 1975
            oCustomerBillToName = 1996
            oCustomFields = 2036
            oEmpRecordNumber = 2241
            oOpenPONumber = 2245
            oWhichShipVia = 2266
            oProspect = 2287
            oPricingLevel = 2288
            oEmail = 2290
            oIndex = 2355
            oWeb = 2359
            oBillPresentment = 2615
            oPaymentDefaultData = 2616
            oCardholderAddress = 2620
            'Credit card information is tokenized, so the CCNumber field becomes the CCStoredAcctRef field
            oCCNumber = -1
            oCCStoredAcctRef = 2775
            oCCMaskedNumber = 2791
            oCCExpirationDate = 2822
            oUseReceiptWindowsSettingsNot = 2826
            oPaymentMethod = 2830
            oDefCashAccountNumber = 2851
            oFlagsFormDelivery = 2855
            oLastUpdateCounter = 2859
            oCreditStatus = 2863
            oFlagsFormDelivery2 = 2867
            oNumOfPaidInvoices = 2871
            oDaysToPayInvoices = 2875
            ' These two fields are placed only in this branch: LastSavedAt is 8 bytes, followed by
            ' CreditStatusMsg at 2887.
            oLastSavedAt = 2879
            oCreditStatusMsg = 2887
            oGLSalesAccount = -1
            oPaymentAccount = -1
            oSalesRepID = -1
            oShipVia = -1
        ElseIf ptVersion >= 19 Then
            ' Versions 19 and 20 share the version 21 offsets but have no LastSavedAt or
            ' CreditStatusMsg, so those keep the -1 preset.
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 140
            oUseStandardTerms = 141
            oGLAccountNumber = 142
            oGUID = 146
            oCurrentBalance = 162 '20
            oCustomerSinceDate = 182
            oSales = 186 ' 42 items c 20 bytes
            oReceipts = 1026 '42 items c 20 bytes
            oLastInvoiceDate = 1866
            oLastInvoiceAmount = 1870 '20
            oLastPaymentDate = 1890
            oLastPaymentAmount = 1894 '20
            oLastStatementDate = 1914
            oNetDueDays = 1918
            oDiscountDays = 1920
            oDiscountPercent = 1922 '20
            oCreditLimit = 1942 '20
            oChargeFinanceCharges = 1962
            oCODTerms = 1963
            oPrepaidTerms = 1964
            oDueOnDayOfNextMonth = 1965
            oDueAtEndOfMonth = 1966
            oUnknown2 = 1967 '7 bytes?
            oInactive = 1974
            oTelephone2 = 1975
            oCustomerBillToName = 1996
            oCustomFields = 2036
            oEmpRecordNumber = 2241
            oOpenPONumber = 2245
            oWhichShipVia = 2266
            oProspect = 2287
            oPricingLevel = 2288
            oEmail = 2290
            oIndex = 2355
            oWeb = 2359
            oBillPresentment = 2615
            oPaymentDefaultData = 2616
            oCardholderAddress = 2620
            'Credit card information is tokenized, so the CCNumber field becomes the CCStoredAcctRef field
            oCCNumber = -1
            oCCStoredAcctRef = 2775
            oCCMaskedNumber = 2791
            oCCExpirationDate = 2822
            oUseReceiptWindowsSettingsNot = 2826
            oPaymentMethod = 2830
            oDefCashAccountNumber = 2851
            oFlagsFormDelivery = 2855
            oLastUpdateCounter = 2859
            oCreditStatus = 2863
            oFlagsFormDelivery2 = 2867
            oNumOfPaidInvoices = 2871
            oDaysToPayInvoices = 2875
            oGLSalesAccount = -1
            oPaymentAccount = -1
            oSalesRepID = -1
            oShipVia = -1
        ElseIf ptVersion >= 18 Then
            ' Version 18 uses 12-byte amounts and the same offsets as the 13 layout up to the card
            ' block (Sales 178 + 504 = 682 for Receipts, and 682 + 504 = 1186 for
            ' LastInvoiceDate). Inside the card block, a 16-byte stored reference and a 31-byte
            ' masked number replace the 31-byte number, which pushes every later field 16 bytes
            ' further; for example, UseReceiptWindowsSettingsNot moves from 2098 to 2114.
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 140
            oUseStandardTerms = 141
            oGLAccountNumber = 142
            oGUID = 146
            oCurrentBalance = 162 '12
            oCustomerSinceDate = 174
            oSales = 178 ' 42 items c 12 bytes
            oReceipts = 682 '42 items c 12 bytes
            oLastInvoiceDate = 1186
            oLastInvoiceAmount = 1190 '12
            oLastPaymentDate = 1202
            oLastPaymentAmount = 1206 '12
            oLastStatementDate = 1218
            oNetDueDays = 1222
            oDiscountDays = 1224
            oDiscountPercent = 1226 '12
            oCreditLimit = 1238 '12
            oChargeFinanceCharges = 1250
            oCODTerms = 1251
            oPrepaidTerms = 1252
            oDueOnDayOfNextMonth = 1253
            oDueAtEndOfMonth = 1254
            oUnknown2 = 1255 '7 bytes?
            oInactive = 1262
            oTelephone2 = 1263
            oCustomerBillToName = 1284
            oCustomFields = 1324
            oEmpRecordNumber = 1529
            oOpenPONumber = 1533
            oWhichShipVia = 1554
            oProspect = 1575
            oPricingLevel = 1576
            oEmail = 1578
            oIndex = 1643
            oWeb = 1647
            oBillPresentment = 1903
            oPaymentDefaultData = 1904
            oCardholderAddress = 1908
            oCCNumber = -1
            oCCStoredAcctRef = 2063
            oCCMaskedNumber = 2079
            oCCExpirationDate = 2110
            oUseReceiptWindowsSettingsNot = 2114
            oPaymentMethod = 2118
            oDefCashAccountNumber = 2139
            oFlagsFormDelivery = 2143
            oLastUpdateCounter = 2147
            oCreditStatus = 2151
            oFlagsFormDelivery2 = 2155
            oNumOfPaidInvoices = 2159
            oDaysToPayInvoices = 2163
            oGLSalesAccount = -1
            oPaymentAccount = -1
            oSalesRepID = -1
            oShipVia = -1

        ElseIf ptVersion >= 13 Then
            ' From version 13 the account number widens to 26 bytes, which moves Unused1 to 140
            ' and everything after it by 5 compared with the 11 layout. The card number occupies
            ' 31 bytes at 2063, followed by the expiry date at 2094.
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 140
            oUseStandardTerms = 141
            oGLAccountNumber = 142
            oGUID = 146
            oCurrentBalance = 162 '12
            oCustomerSinceDate = 174
            oSales = 178 ' 42 items c 12 bytes
            oReceipts = 682 '42 items c 12 bytes
            oLastInvoiceDate = 1186
            oLastInvoiceAmount = 1190 '12
            oLastPaymentDate = 1202
            oLastPaymentAmount = 1206 '12
            oLastStatementDate = 1218
            oNetDueDays = 1222
            oDiscountDays = 1224
            oDiscountPercent = 1226 '12
            oCreditLimit = 1238 '12
            oChargeFinanceCharges = 1250
            oCODTerms = 1251
            oPrepaidTerms = 1252
            oDueOnDayOfNextMonth = 1253
            oDueAtEndOfMonth = 1254
            oUnknown2 = 1255 '7 bytes?
            oInactive = 1262
            oTelephone2 = 1263
            oCustomerBillToName = 1284
            oCustomFields = 1324
            oEmpRecordNumber = 1529
            oOpenPONumber = 1533
            oWhichShipVia = 1554
            oProspect = 1575
            oPricingLevel = 1576
            oEmail = 1578
            oIndex = 1643
            oWeb = 1647
            oBillPresentment = 1903
            oPaymentDefaultData = 1904
            oCardholderAddress = 1908
            oCCNumber = 2063
            oCCStoredAcctRef = -1
            oCCMaskedNumber = -1
            oCCExpirationDate = 2094
            oUseReceiptWindowsSettingsNot = 2098
            oPaymentMethod = 2102
            oDefCashAccountNumber = 2123
            oFlagsFormDelivery = 2127
            oLastUpdateCounter = 2131
            oCreditStatus = 2135
            oFlagsFormDelivery2 = 2139
            ' NumOfPaidInvoices and DaysToPayInvoices exist only from version 16, appended after
            ' FormDelivery2.
            If ptVersion >= 16 Then
                oNumOfPaidInvoices = 2143
                oDaysToPayInvoices = 2147
            Else
                oNumOfPaidInvoices = -1
                oDaysToPayInvoices = -1
            End If
            oGLSalesAccount = -1
            oPaymentAccount = -1
            oSalesRepID = -1
            oShipVia = -1

        ElseIf ptVersion >= 11 Then
            ' Versions 11 and 12 use 8-byte amounts (Sales 169 + 42 * 8 = 505 for Receipts, and
            ' 505 + 336 = 841 for LastInvoiceDate), bill-to and ship-to address blocks instead of
            ' a bill-to name, and ShipVia as a 2-byte code at 2793.
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 135
            oUseStandardTerms = 136
            oGLAccountNumber = 137
            oGUID = 141
            oCurrentBalance = 157 '8
            oCustomerSinceDate = 165
            oSales = 169 ' 42 items c 8 bytes
            oReceipts = 505 '42 items c 8 bytes
            oLastInvoiceDate = 841
            oLastInvoiceAmount = 845 '8
            oLastPaymentDate = 853
            oLastPaymentAmount = 857 '8
            oLastStatementDate = 865
            oNetDueDays = 869
            oDiscountDays = 871
            oDiscountPercent = 873 '8
            oCreditLimit = 881 '8
            oChargeFinanceCharges = 889
            oCODTerms = 890
            oPrepaidTerms = 891
            oDueOnDayOfNextMonth = 892
            oDueAtEndOfMonth = 893
            oUnknown2 = 894 '7 bytes?
            oInactive = 901
            oTelephone2 = 902
            oBillToAddresses = 923
            oShipToAddresses = 1087
            oCustomerBillToName = -1
            oCustomFields = 2563
            oEmpRecordNumber = 2768
            oOpenPONumber = 2772
            oShipVia = 2793
            oProspect = 2795
            oPricingLevel = 2796
            oEmail = 2798
            oIndex = 2863
            oWeb = 2867
            oBillPresentment = 3123
            oPaymentDefaultData = 3124
            oCardholderAddress = 3128
            oCCNumber = 3283
            oCCStoredAcctRef = -1
            oCCMaskedNumber = -1
            oCCExpirationDate = -1
            oUseReceiptWindowsSettingsNot = 3318
            oPaymentMethod = 3322
            oDefCashAccountNumber = 3343
            oFlagsFormDelivery = 3447
            oLastUpdateCounter = 3451
            ' CreditStatus is placed only from version 12, at the end of this layout.
            If ptVersion >= 12 Then
                oCreditStatus = 3455
            Else
                oCreditStatus = -1
            End If
            oDaysToPayInvoices = -1
            oFlagsFormDelivery2 = -1
            oGLSalesAccount = -1
            oNumOfPaidInvoices = -1
            oPaymentAccount = -1
            oSalesRepID = -1
            oWhichShipVia = -1

        ElseIf ptVersion >= 9 Then
            ' Versions 9 and 10 keep the GL sales account as a 16-character ID at 137 with no GUID
            ' after it, so CurrentBalance moves to 153. The sales rep is held as a 21-character ID
            ' rather than an employee index.
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 135
            oUseStandardTerms = 136
            oGLSalesAccount = 137
            oCurrentBalance = 153 '8
            oCustomerSinceDate = 161
            oSales = 165 ' 42 items c 8 bytes
            oReceipts = 501 '42 items c 8 bytes
            oLastInvoiceDate = 837
            oLastInvoiceAmount = 841 '8
            oLastPaymentDate = 849
            oLastPaymentAmount = 853 '8
            oLastStatementDate = 861
            oNetDueDays = 865
            oDiscountDays = 867
            oDiscountPercent = 869 '8
            oCreditLimit = 877 '8
            oChargeFinanceCharges = 885
            oCODTerms = 886
            oPrepaidTerms = 887
            oDueOnDayOfNextMonth = 888
            oDueAtEndOfMonth = 889
            oUnknown2 = 890 '7 bytes?
            oInactive = 897
            oTelephone2 = 898
            oBillToAddresses = 919
            oShipToAddresses = 1083
            oCustomFields = 2559
            oSalesRepID = 2764
            oOpenPONumber = 2785
            oShipVia = 2806
            oProspect = 2808
            oPricingLevel = 2809
            oEmail = 2811
            oIndex = 2876
            oWeb = 2880
            oBillPresentment = 3136
            ' The payment and card block exists only from version 10.
            If ptVersion >= 10 Then
                oPaymentDefaultData = 3137
                oCardholderAddress = 3141
                oCCNumber = 3297
                oCCExpirationDate = 3328
                oUseReceiptWindowsSettingsNot = 3330
                oPaymentMethod = 3334
            Else
                'CC Not available
                oPaymentDefaultData = -1
                oCardholderAddress = -1
                oCCNumber = -1
                oCCExpirationDate = -1
                oUseReceiptWindowsSettingsNot = -1
                oPaymentMethod = -1

            End If
            oCCMaskedNumber = -1
            oCCExpirationDate = -1
            oCreditStatus = -1
            oCustomerBillToName = -1
            oDaysToPayInvoices = -1
            oDefCashAccountNumber = -1
            oEmpRecordNumber = -1
            oFlagsFormDelivery = -1
            oFlagsFormDelivery2 = -1
            oGLAccountNumber = -1
            oLastUpdateCounter = -1
            oNumOfPaidInvoices = -1
            oPaymentAccount = -1
            oWhichShipVia = -1
        Else
            oCustomerId = 0
            oCustomerType = 21
            oContact = 30
            oTelephone1 = 51
            oFax = 72
            oResaleNumber = 93
            oOurAccount = 114
            oUnused1 = 135
            oUseStandardTerms = 136
            oGLSalesAccount = 137
            oCurrentBalance = 153 '8
            oCustomerSinceDate = 161
            oSales = 165 ' 42 items c 8 bytes
            oReceipts = 501 '42 items c 8 bytes
            oLastInvoiceDate = 837
            oLastInvoiceAmount = 841 '8
            oLastPaymentDate = 849
            oLastPaymentAmount = 853 '8
            oLastStatementDate = 861
            oNetDueDays = 865
            oDiscountDays = 867
            oDiscountPercent = 869 '8
            oCreditLimit = 877 '8
            oChargeFinanceCharges = 885
            oCODTerms = 886
            oPrepaidTerms = 887
            oDueOnDayOfNextMonth = 888
            oDueAtEndOfMonth = 889
            oUnknown2 = 890 '7 bytes?
            oInactive = 897
            oTelephone2 = 898
            oBillToAddresses = 919
            oShipToAddresses = 1074
            oCustomFields = 2469
            oSalesRepID = 2674
            oOpenPONumber = 2695
            oShipVia = 2716
            oProspect = 2718
            oPricingLevel = 2719
            oEmail = 2721
            oIndex = 2786
            ' WebSite is placed only from version 8, right after Index.
            If ptVersion >= 8 Then
                oWeb = 2790
            Else
                oWeb = -1
            End If
            oPaymentMethod = -1
            oBillPresentment = -1
            oCardholderAddress = -1
            oCCNumber = -1
            oCCMaskedNumber = -1
            oCCExpirationDate = -1
            oCCExpirationDate = -1
            oCreditStatus = -1
            oCustomerBillToName = -1
            oDaysToPayInvoices = -1
            oDefCashAccountNumber = -1
            oEmpRecordNumber = -1
            oFlagsFormDelivery = -1
            oFlagsFormDelivery2 = -1
            oGLAccountNumber = -1
            oLastUpdateCounter = -1
            oNumOfPaidInvoices = -1
            oPaymentAccount = -1
            oPaymentDefaultData = -1
            oUseReceiptWindowsSettingsNot = -1
            oWhichShipVia = -1

        End If
        'Amount length depends on the version
        If ptVersion >= 19 Then
            ' The width is set after the layout branch and must match the amount spacing in the
            ' branch chosen, because ClearRecord, Sales and Receipts step through the arrays with
            ' it.
            oAmountLength = 20
        ElseIf ptVersion >= 13 Then
            oAmountLength = 12
        Else
            oAmountLength = 8
        End If
        ' GetAddressOffsets is called last, after all version offsets and the amount width are in
        ' place.
        GetAddressOffsets()
    End Sub
End Class
End Namespace
