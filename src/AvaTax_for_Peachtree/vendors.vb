' Maps one accounts-payable vendor record onto typed, COM-visible properties. The record is held
' in a buffer selected by a slot number. Initialize stores the slot number, reads that slot's
' release number from ThreadArray, and calls SetVersionData, which fills each offset field with
' the byte position of a value in that release's layout, or -1 where the release has no such
' value. Each property passes the slot number and its offset to a shared Get or Put helper, so the
' object keeps no field values of its own. ClearRecord resets the buffer and writes zero into each
' amount, including all 42 purchase and payment periods. Initialize must run before any property
' is used, because until then every offset and the release number are 0.
Namespace AvaTax_for_Peachtree
    ''' <summary>
    ''' ComClass exposes the class to COM clients under three fixed identifiers for the class, its
    ''' interface and its events. Changing any of them breaks clients registered against the current
    ''' values.
    ''' </summary>
    <ComClass("07744929-444A-4b51-9960-4018906E0FC3", "76253CF4-8BD4-456f-9EC1-84594D182CAB", "DCDEAD24-0B56-4525-B9AA-9874FACDC25B")> _
    Public Class Vendors
        ''' <summary>
        ''' Slot number passed as the first argument to every Get and Put helper, so all properties
        ''' read and write the same buffer. Initialize sets it even when the number is negative.
        ''' </summary>
        Private pbIndex As Short
        ' Peachtree/Sage version.  As defined in globals.cls:
        Private ptVersion As Double

        ' Calculated offsets for this release:
        Dim oAccountNumber As Short
        Dim oAddress As Short
        Dim oCODTerms As Short
        Dim oContact As Short
        Dim oCreditLimit As Short
        Dim oCurrentBalance As Short
        ''' <summary>
        ''' Start of five consecutive 41-byte custom text fields. In the release-19 layout 2017 + 5
        ''' * 41 = 2222, which is exactly where oTelephone2 begins.
        ''' </summary>
        Dim oCustomFields As Short
        Dim oDefCashAcct_RecNum As Short
        Dim oDefaultPaymentMethod As Short
        Dim oDiscountDays As Short
        Dim oDiscountPercent As Short
        Dim oDueAtEndOfMonth As Short
        Dim oDueOnDayOfnextMonth As Short
        Dim oEmail As Short
        Dim oEmployeeIndex As Short
        Dim oFax As Short
        Dim oFormsDeliveryFlags As Short
        Dim oFormsDeliveryFlags2 As Short
        Dim oGUID As Short
        Dim oInactive As Short
        Dim oLastInvoiceAmount As Short
        Dim oLastInvoiceDate As Short
        Dim oLastPaymentAmount As Short
        Dim oLastPaymentDate As Short
        Dim oLastUpdateCounter As Short
        Dim oNetDueDays As Short
        Dim oPaymentAddrType As Short
        ''' <summary>
        ''' Start of 42 consecutive period amounts, each oAmountLength bytes wide. oPurchases uses
        ''' the same scheme and ends where oPayments starts.
        ''' </summary>
        Dim oPayments As Short
        Dim oPOAddrType As Short
        Dim oPrepaidTerms As Short
        Dim oPurchaseAccount As Short
        Dim oPurchaseAccountIndex As Short
        Dim oPurchases As Short
        Dim oShipmentsAddrType As Short
        Dim oShipVia As Short
        Dim oShipViaIndex As Short
        Dim oTaxIDNumber As Short
        Dim oTelephone1 As Short
        Dim oTelephone2 As Short
        Dim oType1099 As Short
        Dim oUsePaymentDefaults As Short
        Dim oUseStandardTerms As Short
        Dim oVendorAddress As Short
        Dim oVendorID As Short
        Dim oVendorIndex As Short
        Dim oVendorName As Short
        Dim oVendorSinceDate As Short
        Dim oVendorType As Short
        Dim oVendorUseBillPay As Short
        Dim oWeb As Short
        ''' <summary>
        ''' Width in bytes of one stored amount: 20, 12 or 8, depending on the release. It is used
        ''' only to step through the Payments and Purchases period arrays, in ClearRecord and in
        ''' those two properties.
        ''' </summary>
        Dim oAmountLength As Short
        ''' <summary>
        ''' Width passed to the string helpers for VendorName: 40 from release 9 on, 31 before.
        ''' </summary>
        Dim oVendorNameLength As Short

        ''' <summary>
        ''' Binds the object to a buffer slot and computes the offsets for that slot's release.
        ''' Returns True on success. Returns False when the slot number is negative, and in that
        ''' case the offsets and release number are left untouched.
        ''' </summary>
        Public Function Initialize(ByVal pbNumber As Short) As Boolean
            Me.pbIndex = pbNumber

            ' The check comes before ThreadArray is indexed, so a negative slot never reaches the
            ' array.
            If Me.pbIndex < 0 Then
                Return False
            Else
                ' The release comes from the slot's own ThreadArray entry. To work on a slot
                ' holding a different release, the object must be initialized again.
                Me.ptVersion = AvaTax_for_Peachtree.ThreadArray(Me.pbIndex).PeachtreeVersion
                ' Must follow the ptVersion assignment, because SetVersionData chooses every
                ' offset from ptVersion alone.
                Call SetVersionData()
                Return True
            End If
        End Function

        ''' <summary>
        ''' Always returns 0. After the whole buffer is reset, each amount field is written through
        ''' PutAmount with 0. Every amount therefore holds the encoding PutAmount produces for zero,
        ''' rather than whatever the reset leaves.
        ''' </summary>
        Public Function ClearRecord() As Short
            ' Initialize each field in the AP Vendor record:

            Call ClearBuffer(Me.pbIndex)

            Call PutAmount(Me.pbIndex, Me.oCreditLimit, 0)
            Call PutAmount(Me.pbIndex, Me.oCurrentBalance, 0)
            Call PutAmount(Me.pbIndex, Me.oDiscountPercent, 0)
            Call PutAmount(Me.pbIndex, Me.oLastInvoiceAmount, 0)
            Call PutAmount(Me.pbIndex, Me.oLastPaymentAmount, 0)

            Dim iPeriod As Short
            ' Covers periods 0 to 41, the same range that Payments and Purchases accept. With
            ' oAmountLength 20, Payments period 41 starts at 1070 + 41 * 20 = 1890 and ends at
            ' 1910, where oType1099 begins.
            For iPeriod = 0 To 41
                Call PutAmount(Me.pbIndex, Me.oPayments + (iPeriod * Me.oAmountLength), 0)
                Call PutAmount(Me.pbIndex, Me.oPurchases + (iPeriod * Me.oAmountLength), 0)
            Next iPeriod

            Return 0
        End Function

        ''' <summary>
        ''' 26-byte text field. In the release-19 layout it runs from 2264 to 2290, the start of
        ''' VendorIndex, so the width passed must equal the gap before the next field or the write
        ''' would spill into it.
        ''' </summary>
        Public Property AccountNumber() As String
            Get
                Return GetString(Me.pbIndex, Me.oAccountNumber, 26)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oAccountNumber, value, 26)
            End Set
        End Property

        ''' <summary>
        ''' Each of these flags is stored as a single byte. CODTerms, PrepaidTerms,
        ''' DueOnDayOfNextMonth and DueAtEndOfMonth sit on four adjacent bytes, 2004 to 2007 in the
        ''' release-19 layout.
        ''' </summary>
        Public Property CODTerms() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oCODTerms)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oCODTerms, value)
            End Set
        End Property

        Public Property Contact() As String
            Get
                Return GetString(Me.pbIndex, Me.oContact, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oContact, value, 21)
            End Set
        End Property

        Public Property CreditLimit() As Double
            Get
                Return GetAmount(Me.pbIndex, Me.oCreditLimit)
            End Get
            Set(ByVal value As Double)
                Call PutAmount(Me.pbIndex, Me.oCreditLimit, value)
            End Set
        End Property

        Public Property CurrentBalance() As Double
            Get
                Return GetAmount(Me.pbIndex, Me.oCurrentBalance)
            End Get
            Set(ByVal value As Double)
                Call PutAmount(Me.pbIndex, Me.oCurrentBalance, value)
            End Set
        End Property

        ''' <summary>
        ''' Index is one-based, 1 to 5. It passes through LimitRange with bounds 1 and 5 and is then
        ''' made zero-based. For example, Index 3 returned unchanged gives i = 2 and a field
        ''' starting at oCustomFields + 82.
        ''' </summary>
        Public Property CustomField(ByVal Index As Short) As String
            Get
                Dim i As Short
                i = LimitRange(1, 5, Index) - 1

                Return GetString(Me.pbIndex, Me.oCustomFields + (i * 41), 41)
            End Get
            Set(ByVal value As String)
                Dim i As Short
                i = LimitRange(1, 5, Index) - 1

                Call PutString(Me.pbIndex, Me.oCustomFields + (i * 41), value, 41)
            End Set
        End Property

        ''' <summary>
        ''' Present only from release 21. For earlier releases SetVersionData sets this offset to
        ''' -1, as it does for DefaultPaymentMethod and UsePaymentDefaults, and that -1 is passed to
        ''' the helper unchanged.
        ''' </summary>
        Public Property DefaultCashAcctRecNum() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oDefCashAcct_RecNum)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oDefCashAcct_RecNum, value)
            End Set
        End Property

        Public Property DefaultPaymentMethod() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oDefaultPaymentMethod)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oDefaultPaymentMethod, value)
            End Set
        End Property

        ''' <summary>
        ''' Two-byte integer. In the release-19 layout NetDueDays is at 1960 and DiscountDays
        ''' follows at 1962, just before DiscountPercent at 1964.
        ''' </summary>
        Public Property DiscountDays() As Short
            Get
                Return GetInt16(Me.pbIndex, Me.oDiscountDays)
            End Get
            Set(ByVal value As Short)
                Call PutInt16(Me.pbIndex, Me.oDiscountDays, value)
            End Set
        End Property

        ''' <summary>
        ''' The percentage is read and written as an amount, so it takes the same width as the
        ''' currency fields. In the release-19 layout it runs from 1964 to 1984, where CreditLimit
        ''' starts.
        ''' </summary>
        Public Property DiscountPercent() As Double
            Get
                Return GetAmount(Me.pbIndex, Me.oDiscountPercent)
            End Get
            Set(ByVal value As Double)
                Call PutAmount(Me.pbIndex, Me.oDiscountPercent, value)
            End Set
        End Property

        Public Property DueAtEndOfMonth() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oDueAtEndOfMonth)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oDueAtEndOfMonth, value)
            End Set
        End Property

        Public Property DueOnDayOfNextMonth() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oDueOnDayOfnextMonth)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oDueOnDayOfnextMonth, value)
            End Set
        End Property

        ''' <summary>
        ''' 65-byte text field. In the release-19 layout 2294 + 65 = 2359, which is where Web
        ''' begins.
        ''' </summary>
        Public Property Email() As String
            Get
                Return GetString(Me.pbIndex, Me.oEmail, 65)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oEmail, value, 65)
            End Set
        End Property

        ''' <summary>
        ''' Present from release 11. Before that SetVersionData sets the offset to -1, which is
        ''' passed to the helper as is.
        ''' </summary>
        Public Property EmployeeIndex() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oEmployeeIndex)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oEmployeeIndex, value)
            End Set
        End Property

        Public Property Fax() As String
            Get
                Return GetString(Me.pbIndex, Me.oFax, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oFax, value, 21)
            End Set
        End Property

        ''' <summary>
        ''' FormsDeliveryFlags exists from release 11, while FormsDeliveryFlags2 exists only from
        ''' release 13. Each is a 4-byte integer.
        ''' </summary>
        Public Property FormsDeliveryFlags() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oFormsDeliveryFlags)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oFormsDeliveryFlags, value)
            End Set
        End Property

        Public Property FormsDeliveryFlags2() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oFormsDeliveryFlags2)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oFormsDeliveryFlags2, value)
            End Set
        End Property

        ''' <summary>
        ''' Converted between text and its stored form by GetGUID and PutGuid. From release 11 the
        ''' field spans the 16 bytes from 21 to 37, between VendorID and VendorName. In the
        ''' release-9 layout it is placed at 1798, and before release 9 its offset is -1.
        ''' </summary>
        Public Property GUID() As String
            Get
                Return GetGUID(Me.pbIndex, Me.oGUID)
            End Get
            Set(ByVal value As String)
                Call PutGuid(Me.pbIndex, Me.oGUID, value)
            End Set
        End Property

        Public Property Inactive() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oInactive)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oInactive, value)
            End Set
        End Property

        Public Property LastInvoiceAmount() As Double
            Get
                Return GetAmount(Me.pbIndex, Me.oLastInvoiceAmount)
            End Get
            Set(ByVal value As Double)
                Call PutAmount(Me.pbIndex, Me.oLastInvoiceAmount, value)
            End Set
        End Property

        ''' <summary>
        ''' Dates go through GetBTDate and PutBTDate and take 4 bytes. In the release-19 layout 1912
        ''' + 4 = 1916, which is the start of LastInvoiceAmount.
        ''' </summary>
        Public Property LastInvoiceDate() As Date
            Get
                Return GetBTDate(Me.pbIndex, Me.oLastInvoiceDate)
            End Get
            Set(ByVal value As Date)
                Call PutBTDate(Me.pbIndex, Me.oLastInvoiceDate, value)
            End Set
        End Property


        Public Property LastPaymentAmount() As Double
            Get
                Return GetAmount(Me.pbIndex, Me.oLastPaymentAmount)
            End Get
            Set(ByVal value As Double)
                Call PutAmount(Me.pbIndex, Me.oLastPaymentAmount, value)
            End Set
        End Property

        Public Property LastPaymentDate() As Date
            Get
                Return GetBTDate(Me.pbIndex, Me.oLastPaymentDate)
            End Get
            Set(ByVal value As Date)
                Call PutBTDate(Me.pbIndex, Me.oLastPaymentDate, value)
            End Set
        End Property

        ''' <summary>
        ''' Its offset moves with the release: -1 before release 13, 1928 from 13, 2640 from 19, and
        ''' 2652 from 21, once the three payment-default integers are inserted before it.
        ''' </summary>
        Public Property LastUpdateCounter() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oLastUpdateCounter)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oLastUpdateCounter, value)
            End Set
        End Property

        Public Property NetDueDays() As Short
            Get
                Return GetInt16(Me.pbIndex, Me.oNetDueDays)
            End Get
            Set(ByVal value As Short)
                Call PutInt16(Me.pbIndex, Me.oNetDueDays, value)
            End Set
        End Property

        ''' <summary>
        ''' Period index 0 to 41, passed through LimitRange. The offset is oPayments + i *
        ''' oAmountLength; for example, i = 3 in the release-13 layout gives 726 + 3 * 12 = 762.
        ''' </summary>
        Public Property Payments(ByVal Index As Short) As Double
            Get
                Dim i As Short
                i = LimitRange(0, 41, Index)

                Return GetAmount(Me.pbIndex, Me.oPayments + (i * Me.oAmountLength))
            End Get
            Set(ByVal value As Double)
                Dim i As Short
                i = LimitRange(0, 41, Index)

                Call PutAmount(Me.pbIndex, Me.oPayments + (i * Me.oAmountLength), value)
            End Set
        End Property

        ''' <summary>
        ''' The three address-type integers exist from release 13 and have offset -1 before it. From
        ''' release 13 on, oVendorAddress is also -1.
        ''' </summary>
        Public Property PaymentAddrType() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oPaymentAddrType)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oPaymentAddrType, value)
            End Set
        End Property

        Public Property POAddrType() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oPOAddrType)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oPOAddrType, value)
            End Set
        End Property

        Public Property PrepaidTerms() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oPrepaidTerms)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oPrepaidTerms, value)
            End Set
        End Property

        ''' <summary>
        ''' Text account number, present only below release 11. From release 11 this offset is -1
        ''' and PurchaseAccountIndex holds the account as an integer instead; PurchaseAccountIndex
        ''' is itself -1 below release 11.
        ''' </summary>
        Public Property PurchaseAccount() As String
            Get
                Return GetString(Me.pbIndex, Me.oPurchaseAccount, 16)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oPurchaseAccount, value, 16)
            End Set
        End Property

        Public Property PurchaseAccountIndex() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oPurchaseAccountIndex)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oPurchaseAccountIndex, value)
            End Set
        End Property

        ''' <summary>
        ''' Same layout as Payments and placed directly before it. In every layout oPurchases + 42 *
        ''' oAmountLength equals oPayments; for example, 230 + 42 * 20 = 1070.
        ''' </summary>
        Public Property Purchases(ByVal Index As Short) As Double
            Get
                Dim i As Short
                i = LimitRange(0, 41, Index)

                Return GetAmount(Me.pbIndex, Me.oPurchases + (i * Me.oAmountLength))
            End Get
            Set(ByVal value As Double)
                Dim i As Short
                i = LimitRange(0, 41, Index)

                Call PutAmount(Me.pbIndex, Me.oPurchases + (i * Me.oAmountLength), value)
            End Set
        End Property

        Public Property ShipmentsAddrType() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oShipmentsAddrType)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oShipmentsAddrType, value)
            End Set
        End Property

        ''' <summary>
        ''' Text form, present from release 13. Below release 13 ShipVia is -1 and ShipViaIndex
        ''' holds a 2-byte value instead; from release 13 ShipViaIndex is -1.
        ''' </summary>
        Public Property ShipVia() As String
            Get
                Return GetString(Me.pbIndex, Me.oShipVia, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oShipVia, value, 21)
            End Set
        End Property

        Public Property ShipViaIndex() As Short
            Get
                Return GetInt16(Me.pbIndex, Me.oShipViaIndex)
            End Get
            Set(ByVal value As Short)
                Call PutInt16(Me.pbIndex, Me.oShipViaIndex, value)
            End Set
        End Property

        Public Property TaxIDNumber() As String
            Get
                Return GetString(Me.pbIndex, Me.oTaxIDNumber, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oTaxIDNumber, value, 21)
            End Set
        End Property

        Public Property Telephone1() As String
            Get
                Return GetString(Me.pbIndex, Me.oTelephone1, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oTelephone1, value, 21)
            End Set
        End Property

        Public Property Telephone2() As String
            Get
                Return GetString(Me.pbIndex, Me.oTelephone2, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oTelephone2, value, 21)
            End Set
        End Property

        ''' <summary>
        ''' Two-byte code. Type1099Description turns a code into display text.
        ''' </summary>
        Public Property Type1099() As Short
            Get
                Return GetInt16(Me.pbIndex, Me.oType1099)
            End Get
            Set(ByVal value As Short)
                Call PutInt16(Me.pbIndex, Me.oType1099, value)
            End Set
        End Property

        ''' <summary>
        ''' Works only on the code passed in and never reads the buffer, so it needs no initialized
        ''' slot; pass Type1099 to describe the current vendor. Codes 0 to 4 have text, while
        ''' negative codes and codes above 4 return an empty string.
        ''' </summary>
        Public ReadOnly Property Type1099Description(ByVal Type1099 As Short) As String
            Get
                Select Case Type1099
                    Case Is < 0
                        Return String.Empty
                    Case 0
                        Return "None"
                    Case 1
                        Return "Interest"
                    Case 2
                        Return "Non-employee Compensation"
                    Case 3
                        Return "Rent"
                    Case 4
                        Return "Dividends"
                    Case Else
                        Return String.Empty
                End Select
            End Get
        End Property

        Public Property UsePaymentDefaults() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oUsePaymentDefaults)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oUsePaymentDefaults, value)
            End Set
        End Property

        Public Property UseStandardTerms() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oUseStandardTerms)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oUseStandardTerms, value)
            End Set
        End Property

        ''' <summary>
        ''' One byte, placed at 2639 in the release-19 layout right after PaymentAddrType. It has
        ''' offset -1 below release 13.
        ''' </summary>
        Public Property VendorUseBillPay() As Boolean
            Get
                Return GetBooleanFromByte(Me.pbIndex, Me.oVendorUseBillPay)
            End Get
            Set(ByVal value As Boolean)
                Call PutBooleanToByte(Me.pbIndex, Me.oVendorUseBillPay, value)
            End Set
        End Property

        ''' <summary>
        ''' 21-byte key stored at offset 0 in every layout.
        ''' </summary>
        Public Property VendorID() As String
            Get
                Return GetString(Me.pbIndex, Me.oVendorID, 21)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oVendorID, value, 21)
            End Set
        End Property

        Public Property VendorIndex() As Integer
            Get
                Return GetInt32(Me.pbIndex, Me.oVendorIndex)
            End Get
            Set(ByVal value As Integer)
                Call PutInt32(Me.pbIndex, Me.oVendorIndex, value)
            End Set
        End Property

        ''' <summary>
        ''' The width comes from oVendorNameLength rather than a constant, because it changes with
        ''' the release. In layouts from release 13, 37 + 40 = 77, where VendorType begins.
        ''' </summary>
        Public Property VendorName() As String
            Get
                Return GetString(Me.pbIndex, Me.oVendorName, Me.oVendorNameLength)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oVendorName, value, Me.oVendorNameLength)
            End Set
        End Property

        Public Property VendorSinceDate() As Date
            Get
                Return GetBTDate(Me.pbIndex, Me.oVendorSinceDate)
            End Get
            Set(ByVal value As Date)
                Call PutBTDate(Me.pbIndex, Me.oVendorSinceDate, value)
            End Set
        End Property

        ''' <summary>
        ''' 9-byte text field. In layouts from release 13, 77 + 9 = 86, which is the start of
        ''' Contact.
        ''' </summary>
        Public Property VendorType() As String
            Get
                Return GetString(Me.pbIndex, Me.oVendorType, 9)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oVendorType, value, 9)
            End Set
        End Property

        ''' <summary>
        ''' 256-byte text field. In the release-19 layout 2359 + 256 = 2615, where EmployeeIndex
        ''' begins. In the release-9 layout 1542 + 256 = 1798, where GUID is placed.
        ''' </summary>
        Public Property Web() As String
            Get
                Return GetString(Me.pbIndex, Me.oWeb, 256)
            End Get
            Set(ByVal value As String)
                Call PutString(Me.pbIndex, Me.oWeb, value, 256)
            End Set
        End Property

        ''' <summary>
        ''' Sets every offset and both widths from ptVersion alone. The first test only marks the
        ''' three payment-default fields -1 below release 21. The main chain then takes the first
        ''' matching branch from newest down (21, 19, 13, 11, 9, then a layout for anything older),
        ''' so a ptVersion of 12.5 gets the release-11 layout and 0 gets the oldest.
        ''' </summary>
        Private Sub SetVersionData()
            ' Set the default field offsets:

            ' Default for missing data from PV9 is -1, meaning not present in this release.
            ' i.e.,  Any field that used to be present (v.9) and is missing, is set to -1.
            If Me.ptVersion >= 21 Then
            Else
                ' DEFAULTPAYMENTMETHOD and USEPAYMENTDEFAULTS were added in PV2012.2
                Me.oUsePaymentDefaults = -1
                Me.oDefaultPaymentMethod = -1
                Me.oDefCashAcct_RecNum = -1
            End If

            ' This layout matches release 19 up to byte 2639. It then adds three 4-byte integers
            ' at 2640, 2644 and 2648, which moves LastUpdateCounter from 2640 to 2652.
            If Me.ptVersion >= 21 Then
                ' PEACHW 17
                Me.oVendorID = 0
                Me.oGUID = 21
                Me.oVendorName = 37
                Me.oVendorAddress = -1      ' The address fields were removed and replaced by PAYMENTADDRTYPE.
                Me.oVendorType = 77
                Me.oContact = 86
                Me.oTelephone1 = 107
                Me.oFax = 128
                Me.oTaxIDNumber = 149
                Me.oUseStandardTerms = 192
                Me.oPurchaseAccount = -1    ' Changed to PURCHASEACCOUNTINDEX in PV13.
                Me.oPurchaseAccountIndex = 193
                Me.oCurrentBalance = 206
                Me.oVendorSinceDate = 226
                Me.oPurchases = 230
                Me.oPayments = 1070
                Me.oType1099 = 1910
                Me.oLastInvoiceDate = 1912
                Me.oLastInvoiceAmount = 1916
                Me.oLastPaymentDate = 1936
                Me.oLastPaymentAmount = 1940
                Me.oNetDueDays = 1960
                Me.oDiscountDays = 1962
                Me.oDiscountPercent = 1964
                Me.oCreditLimit = 1984
                Me.oCODTerms = 2004
                Me.oPrepaidTerms = 2005
                Me.oDueOnDayOfnextMonth = 2006
                Me.oDueAtEndOfMonth = 2007
                Me.oInactive = 2016
                Me.oCustomFields = 2017
                Me.oTelephone2 = 2222
                Me.oShipVia = 2243
                Me.oShipViaIndex = -1       ' Shipping option can now be blank.
                Me.oAccountNumber = 2264
                Me.oVendorIndex = 2290
                Me.oEmail = 2294
                Me.oWeb = 2359
                Me.oEmployeeIndex = 2615
                Me.oFormsDeliveryFlags = 2619
                Me.oFormsDeliveryFlags2 = 2623
                Me.oShipmentsAddrType = 2627
                Me.oPOAddrType = 2631
                Me.oPaymentAddrType = 2635
                Me.oVendorUseBillPay = 2639
                If Me.ptVersion >= 21 Then
                    ' PEACHW 17            ' DEFAULTPAYMENTMETHOD and USEPAYMENTDEFAULTS were added in PV2012.2
                    Me.oUsePaymentDefaults = 2640
                    Me.oDefaultPaymentMethod = 2644
                    Me.oDefCashAcct_RecNum = 2648
                    Me.oLastUpdateCounter = 2652
                Else
                    Me.oLastUpdateCounter = 2640
                End If
            ElseIf Me.ptVersion >= 19 Then ' PEACHW 16
                Me.oVendorID = 0
                Me.oGUID = 21
                Me.oVendorName = 37
                Me.oVendorAddress = -1      ' The address fields were removed and replaced by PAYMENTADDRTYPE.
                Me.oVendorType = 77
                Me.oContact = 86
                Me.oTelephone1 = 107
                Me.oFax = 128
                Me.oTaxIDNumber = 149
                Me.oUseStandardTerms = 192
                Me.oPurchaseAccount = -1    ' Changed to PURCHASEACCOUNTINDEX in PV13.
                Me.oPurchaseAccountIndex = 193
                Me.oCurrentBalance = 206
                Me.oVendorSinceDate = 226
                Me.oPurchases = 230
                Me.oPayments = 1070
                Me.oType1099 = 1910
                Me.oLastInvoiceDate = 1912
                Me.oLastInvoiceAmount = 1916
                Me.oLastPaymentDate = 1936
                Me.oLastPaymentAmount = 1940
                Me.oNetDueDays = 1960
                Me.oDiscountDays = 1962
                Me.oDiscountPercent = 1964
                Me.oCreditLimit = 1984
                Me.oCODTerms = 2004
                Me.oPrepaidTerms = 2005
                Me.oDueOnDayOfnextMonth = 2006
                Me.oDueAtEndOfMonth = 2007
                Me.oInactive = 2016
                Me.oCustomFields = 2017
                Me.oTelephone2 = 2222
                Me.oShipVia = 2243
                Me.oShipViaIndex = -1       ' Shipping option can now be blank.
                Me.oAccountNumber = 2264
                Me.oVendorIndex = 2290
                Me.oEmail = 2294
                Me.oWeb = 2359
                Me.oEmployeeIndex = 2615
                Me.oFormsDeliveryFlags = 2619
                Me.oFormsDeliveryFlags2 = 2623
                Me.oShipmentsAddrType = 2627
                Me.oPOAddrType = 2631
                Me.oPaymentAddrType = 2635
                Me.oVendorUseBillPay = 2639
                Me.oLastUpdateCounter = 2640
            ElseIf Me.ptVersion >= 13 Then
                Me.oVendorID = 0
                Me.oGUID = 21
                Me.oVendorName = 37
                Me.oVendorAddress = -1      ' The address fields were removed and replaced by PAYMENTADDRTYPE.
                Me.oVendorType = 77
                Me.oContact = 86
                Me.oTelephone1 = 107
                Me.oFax = 128
                Me.oTaxIDNumber = 149
                Me.oUseStandardTerms = 192
                Me.oPurchaseAccount = -1    ' Changed to PURCHASEACCOUNTINDEX in PV13.
                Me.oPurchaseAccountIndex = 193
                Me.oCurrentBalance = 206
                Me.oVendorSinceDate = 218
                Me.oPurchases = 222
                Me.oPayments = 726
                Me.oType1099 = 1230
                Me.oLastInvoiceDate = 1232
                Me.oLastInvoiceAmount = 1236
                Me.oLastPaymentDate = 1248
                Me.oLastPaymentAmount = 1252
                Me.oNetDueDays = 1264
                Me.oDiscountDays = 1266
                Me.oDiscountPercent = 1268
                Me.oCreditLimit = 1280
                Me.oCODTerms = 1293
                Me.oPrepaidTerms = 1294
                Me.oDueOnDayOfnextMonth = 1295
                Me.oDueAtEndOfMonth = 1296
                Me.oInactive = 1304
                Me.oCustomFields = 1305
                Me.oTelephone2 = 1510
                Me.oShipVia = 1531
                Me.oShipViaIndex = -1       ' Shipping option can now be blank.
                Me.oAccountNumber = 1552
                Me.oVendorIndex = 1578
                Me.oEmail = 1582
                Me.oWeb = 1647
                Me.oEmployeeIndex = 1903
                Me.oFormsDeliveryFlags = 1907
                Me.oFormsDeliveryFlags2 = 1911
                Me.oShipmentsAddrType = 1915
                Me.oPOAddrType = 1919
                Me.oPaymentAddrType = 1923
                Me.oVendorUseBillPay = 1927
                Me.oLastUpdateCounter = 1928
            ElseIf Me.ptVersion >= 11 Then
                ' Amounts are 8 bytes wide here: Purchases at 488 + 42 * 8 = 824 for Payments, and
                ' 824 + 336 = 1160 for Type1099. VendorName and VendorAddress share offset 37, and
                ' ShipVia is -1 while ShipViaIndex is at 1445.
                Me.oVendorID = 0
                Me.oGUID = 21
                Me.oVendorName = 37
                Me.oVendorAddress = 37
                Me.oVendorType = 192
                Me.oContact = 201
                Me.oTelephone1 = 222
                Me.oFax = 243
                Me.oTaxIDNumber = 264
                Me.oUseStandardTerms = 307
                Me.oPurchaseAccount = -1    ' Changed to PURCHASEACCOUNTINDEX in PV13.
                Me.oPurchaseAccountIndex = 463
                Me.oCurrentBalance = 476
                Me.oVendorSinceDate = 484
                Me.oPurchases = 488
                Me.oPayments = 824
                Me.oType1099 = 1160
                Me.oLastInvoiceDate = 1162
                Me.oLastInvoiceAmount = 1166
                Me.oLastPaymentDate = 1174
                Me.oLastPaymentAmount = 1178
                Me.oNetDueDays = 1186
                Me.oDiscountDays = 1188
                Me.oDiscountPercent = 1190
                Me.oCreditLimit = 1198
                Me.oCODTerms = 1207
                Me.oPrepaidTerms = 1208
                Me.oDueOnDayOfnextMonth = 1209
                Me.oDueAtEndOfMonth = 1210
                Me.oInactive = 1218
                Me.oCustomFields = 1219
                Me.oTelephone2 = 1424
                Me.oShipVia = -1
                Me.oShipViaIndex = 1445
                Me.oAccountNumber = 1451
                Me.oVendorIndex = 1477
                Me.oEmail = 1481
                Me.oWeb = 1546
                Me.oEmployeeIndex = 1802
                Me.oFormsDeliveryFlags = 1806
                Me.oFormsDeliveryFlags2 = -1
                Me.oShipmentsAddrType = -1
                Me.oPOAddrType = -1
                Me.oPaymentAddrType = -1
                Me.oVendorUseBillPay = -1
                Me.oLastUpdateCounter = -1
            ElseIf Me.ptVersion >= 9 Then
                ' VendorName starts right after the 21-byte VendorID at 21, and GUID sits after
                ' the 256-byte Web field at 1798. EmployeeIndex and the fields added in later
                ' releases are all -1.
                Me.oVendorID = 0
                Me.oGUID = 1798
                Me.oVendorName = 21
                Me.oVendorAddress = 21
                Me.oVendorType = 176
                Me.oContact = 185
                Me.oTelephone1 = 206
                Me.oFax = 227
                Me.oTaxIDNumber = 248
                Me.oUseStandardTerms = 291
                Me.oPurchaseAccount = 292
                Me.oPurchaseAccountIndex = -1
                Me.oCurrentBalance = 472
                Me.oVendorSinceDate = 480
                Me.oPurchases = 484
                Me.oPayments = 820
                Me.oType1099 = 1156
                Me.oLastInvoiceDate = 1158
                Me.oLastInvoiceAmount = 1162
                Me.oLastPaymentDate = 1170
                Me.oLastPaymentAmount = 1174
                Me.oNetDueDays = 1182
                Me.oDiscountDays = 1184
                Me.oDiscountPercent = 1186
                Me.oCreditLimit = 1194
                Me.oCODTerms = 1203
                Me.oPrepaidTerms = 1204
                Me.oDueOnDayOfnextMonth = 1205
                Me.oDueAtEndOfMonth = 1206
                Me.oInactive = 1214
                Me.oCustomFields = 1215
                Me.oTelephone2 = 1420
                Me.oShipVia = -1            ' Moved to oShipIndex in PV11.
                Me.oShipViaIndex = 1441
                Me.oAccountNumber = 1447
                Me.oVendorIndex = 1473
                Me.oEmail = 1477
                Me.oWeb = 1542
                Me.oEmployeeIndex = -1
                Me.oFormsDeliveryFlags = -1
                Me.oFormsDeliveryFlags2 = -1
                Me.oShipmentsAddrType = -1
                Me.oPOAddrType = -1
                Me.oPaymentAddrType = -1
                Me.oVendorUseBillPay = -1
                Me.oLastUpdateCounter = -1
            Else
                ' Covers every release below 9, including an uninitialized ptVersion of 0. GUID is
                ' -1 here, and the whole layout lies 18 bytes before the release-9 offsets from
                ' TaxIDNumber down to Inactive (for example, 1138 against 1156 for Type1099).
                Me.oVendorID = 0
                Me.oGUID = -1
                Me.oVendorName = 21
                Me.oVendorAddress = 21
                Me.oVendorType = 167
                Me.oContact = 176           ' Peachtree seems to name compile structures the wrong length.  This appears though to be the correct offset.
                Me.oTelephone1 = 197
                Me.oFax = 218
                Me.oTaxIDNumber = 239
                Me.oUseStandardTerms = 282
                Me.oPurchaseAccount = 429
                Me.oPurchaseAccountIndex = -1
                Me.oCurrentBalance = 454
                Me.oVendorSinceDate = 462
                Me.oPurchases = 466
                Me.oPayments = 802
                Me.oType1099 = 1138
                Me.oLastInvoiceDate = 1140
                Me.oLastInvoiceAmount = 1144
                Me.oLastPaymentDate = 1152
                Me.oLastPaymentAmount = 1156
                Me.oNetDueDays = 1164
                Me.oDiscountDays = 1166
                Me.oDiscountPercent = 1168
                Me.oCreditLimit = 1176
                Me.oCODTerms = 1185
                Me.oPrepaidTerms = 1186
                Me.oDueOnDayOfnextMonth = 1187
                Me.oDueAtEndOfMonth = 1188
                Me.oInactive = 1196
                Me.oCustomFields = 1197
                Me.oTelephone2 = 1402
                Me.oShipVia = -1       ' Moved to oShipIndex in PV11.
                Me.oShipViaIndex = 1423
                Me.oAccountNumber = 1429
                Me.oVendorIndex = 1455
                Me.oEmail = 1459
                Me.oWeb = 1524
                Me.oEmployeeIndex = -1
                Me.oFormsDeliveryFlags = -1
                Me.oFormsDeliveryFlags2 = -1
                Me.oShipmentsAddrType = -1
                Me.oPOAddrType = -1
                Me.oPaymentAddrType = -1
                Me.oVendorUseBillPay = -1
                Me.oLastUpdateCounter = -1
            End If

            ' Amount width by release: 20 from 19, 12 from 13, and 8 below that. It must agree
            ' with the gaps in the offset tables above, for example 1070 - 230 = 840 = 42 * 20 in
            ' the release-19 layout.
            If Me.ptVersion >= 19 Then
                Me.oAmountLength = 20
            ElseIf Me.ptVersion >= 13 Then
                Me.oAmountLength = 12
            Else
                Me.oAmountLength = 8
            End If

            ' Vendor name width: 40 from release 9 and 31 before. VendorName reads and writes this
            ' many bytes starting at oVendorName.
            If Me.ptVersion >= 9 Then
                Me.oVendorNameLength = 40
            Else
                Me.oVendorNameLength = 31
            End If
        End Sub

    End Class
End Namespace
