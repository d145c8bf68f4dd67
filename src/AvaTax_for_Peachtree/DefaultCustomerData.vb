' Exposes one record of default customer settings, held in a byte buffer managed by the Globals
' helpers, as typed COM-visible properties that read and write fixed byte offsets in that buffer.
' Initialize must run first: it stores the buffer slot, reads the version number recorded for that
' slot in ThreadArray and calls SetVersionData, which fills the offset fields with the layout for
' that version. Each property then pairs one offset field with the Globals Get/Put helper for its
' encoding: Int16, Int32, byte, boolean byte, amount, fixed-length string or GUID. Array-style
' properties add an index times a fixed entry size to a base offset. ClearRecord resets the buffer
' and then rewrites the amount fields as zero.
Imports AvaTax_for_Peachtree.Globals

Namespace AvaTax_for_Peachtree
''' <summary>
''' ComClassAttribute takes the class, interface and event identifiers, in that order, that COM
''' clients bind to, so changing any of them breaks clients built against the current values.
''' </summary>
<ComClass("EB6F6EF9-DDCD-4e66-B540-4A18FABE1ADE", "52DF9DBC-4B8B-4ca9-A969-873FBF25C761", "D8DBEE60-A617-4327-A66A-92357D4DD836")> _
Public Class DefaultCustomerData

    ''' <summary>
    ''' Slot number passed as the first argument to every Globals Get/Put helper and used to index
    ''' ThreadArray; only Initialize assigns it.
    ''' </summary>
    Private pbIndex As Short
    ''' <summary>
    ''' Version number read from ThreadArray during Initialize. SetVersionData picks a layout from
    ''' it, and the item tax type properties use it to choose 26 or 27 entries. Because it is a
    ''' Double, a value such as 20.5 falls into the 19-and-up layout.
    ''' </summary>
    Private ptVersion As Double
    ''' <summary>
    ''' Each o-prefixed Short through oMerchantKey is a byte offset into the record buffer, filled
    ''' by SetVersionData. Until Initialize runs they all hold the Short default of 0, so every
    ''' property would address the start of the buffer.
    ''' </summary>
    Private oAccount_Nbr As Short
    Private oAgeByDueDate As Short
    ''' <summary>
    ''' Start of four 18-byte aging entries, each an Int16 day count followed by a 16-character
    ''' heading. The 72 bytes end exactly at oAgeByDueDate in every layout, for example 18 + 72 = 90
    ''' at version 11.
    ''' </summary>
    Private oAging As Short
    Private oARAccountIndex As Short
    Private oAssignDepositTicketIDs As Short
    Private oCashAccountIndex As Short
    Private oChargeFinanceCharges As Short
    Private oCOD As Short
    Private oCreditLimit As Short
    Private oCreditStatus As Short
    ''' <summary>
    ''' Only the version 21 layout gives this a real offset; every older version leaves it at -1.
    ''' </summary>
    Private oCreditStatusMsg As Short
    ''' <summary>
    ''' Start of five 18-byte entries, each a 17-byte label followed by a one-byte enabled flag, 90
    ''' bytes in all before oNextQuoteNumber.
    ''' </summary>
    Private oCustomLabel As Short
    Private oDefaultPayMethod As Short
    Private oDefPrtStatementType As Short
    Private oDefTaxCode As Short
    Private oDepositDateOptions As Short
    Private oDiscountDays As Short
    Private oDiscountGLAccountIndex As Short
    Private oDiscountPercent As Short
    Private oDueAtEndOfMonth As Short
    Private oDueOnDayOfNextMonth As Short
    Private oDunningDays As Short
    ''' <summary>
    ''' Start of four message slots spaced 80 bytes apart. The 320 bytes end at oDunningDays in
    ''' every layout, for example 132 + 320 = 452 at version 11.
    ''' </summary>
    Private oDunningMessage As Short
    Private oFCAnnualInterestRate As Short
    Private oFCAppearsAs As Short
    Private oFCChargeInterest As Short
    Private oFCDays As Short
    Private oFCGLAccountIndex As Short
    Private oFCInterestAbove As Short
    Private oFCMinimum As Short
    Private oFCOverdueLimit As Short
    Private oFCWarningMessage As Short
    Private oGLSalesAccountIndex As Short
    Private oGUID As Short
    Private oIndex As Short
    ''' <summary>
    ''' Start of consecutive 23-byte item tax type entries; oItemTaxTypeDescription and
    ''' oItemtaxTypeTaxable give the positions inside one entry.
    ''' </summary>
    Private oItemTaxType As Short
    Private oLastAccountUsed As Short
    Private oLastUpdateCounter As Short
    Private oMerchant_ID As Short
    Private oMerchant_TID As Short
    Private oNetDueDays As Short
    Private oNextCCM As Short
    Private oNextEmailCCM As Short
    Private oNextEmailInvoice As Short
    Private oNextEmailQuote As Short
    Private oNextInvoiceNumber As Short
    Private oNextProposal As Short
    Private oNextQuoteNumber As Short
    Private oNextSONumber As Short
    ''' <summary>
    ''' Start of ten 21-byte payment method names, 210 bytes that end where oDefaultPayMethod begins
    ''' (1352 + 210 = 1562 at version 11).
    ''' </summary>
    Private oPaymentMethod As Short
    Private oPrepaid As Short
    Private oPrintAddress As Short
    Private oPrintAnyActivity As Short
    Private oPrintBalancesAtLeast As Short
    Private oPrintFCWarning As Short
    Private oPrintInvoicesAtLeast As Short
    Private oPrintMinimumBalance As Short
    Private oPrintNegativeBalance As Short
    Private oPrintOverdueDays As Short
    Private oPrintZeroBalance As Short
    Private oTaxAccountIndex As Short
    Private oUnused2 As Short
    ''' <summary>
    ''' oMerchant_ID, oMerchant_TID, oAccount_Nbr and the two ToMerchant offsets get real positions
    ''' only below version 18 and are -1 from 18 up.
    ''' </summary>
    Private oUserIdToMerchant As Short
    Private oUserPswToMerchant As Short
    ''' <summary>
    ''' oMerchantKmsKeyId through oMerchantKey get real positions only from version 18 and are -1 in
    ''' older layouts.
    ''' </summary>
    Private oMerchantKmsKeyId As Short
    Private oMerchantIDLength As Short
    Private oMerchantId As Short
    Private oMerchantKeyLength As Short
    Private oMerchantKey As Short

    ''' <summary>
    ''' Position of the 21-byte description inside each 23-byte item tax type entry. Unlike the
    ''' fields above, this and the next field are constants and SetVersionData does not touch them.
    ''' </summary>
    Private oItemTaxTypeDescription As Short = 0
    ''' <summary>
    ''' Position of the taxable flag byte, right after the 21-byte description. Entry n's flag
    ''' therefore sits at oItemTaxType + (n - 1) * 23 + 21.
    ''' </summary>
    Private oItemtaxTypeTaxable As Short = 21


    ''' <summary>
    ''' Binds this object to buffer slot pbNumber and loads the offset layout for that slot's
    ''' version. For a negative slot it returns False; pbIndex then holds the negative value and the
    ''' offsets keep whatever they held before. Otherwise it returns True once SetVersionData has
    ''' run.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        pbIndex = pbNumber

        'Get version
        If pbIndex < 0 Then
            Return False
        End If

        ' The version has to be read before SetVersionData, because that method chooses offsets
        ' from ptVersion alone.
        ptVersion = ThreadArray(pbIndex).PeachtreeVersion
        SetVersionData()

        Return True 'Success
    End Function


    ''' <summary>
    ''' Resets the current slot's buffer through ClearBuffer, then writes zero through PutAmount
    ''' into the seven amount fields. Those fields therefore hold whatever PutAmount produces for 0,
    ''' not whatever the clear leaves behind.
    ''' </summary>
    Public Function ClearRecord() As Short

        ' ClearBuffer must run first, or it would overwrite the zero amounts written after it.
        ClearBuffer(pbIndex)

        'Clear amounts
        PutAmount(pbIndex, oCreditLimit, 0)
        PutAmount(pbIndex, oDiscountPercent, 0)
        PutAmount(pbIndex, oFCAnnualInterestRate, 0)
        PutAmount(pbIndex, oFCInterestAbove, 0)
        PutAmount(pbIndex, oFCMinimum, 0)
        PutAmount(pbIndex, oFCOverdueLimit, 0)
        ' PrintMinimumBalance is the last of the seven amount fields. A new Double property stored
        ' through PutAmount needs its own line here to be reset the same way.
        PutAmount(pbIndex, oPrintMinimumBalance, 0)

    End Function

    ''' <summary>
    ''' Returns an empty string and drops assigned values in every layout. oAccount_Nbr is not read
    ''' here; in layouts from 13 up to below 18 it only serves as the base for oUserIdToMerchant.
    ''' </summary>
    Public Property Account_Nbr() As String 'Charlimit 31
        Get
            Return "".ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Like the other Boolean properties, this is stored as a single byte at its offset through
    ''' GetBooleanFromByte and PutBooleanToByte.
    ''' </summary>
    Public Property AgeByDueDate() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oAgeByDueDate)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oAgeByDueDate, value)
        End Set
    End Property
    ''' <summary>
    ''' Entry n's day count is the Int16 at oAging + (n - 1) * 18. For example, in the version 21
    ''' layout AgingDays(3) reads offset 4183 + 36 = 4219.
    ''' </summary>
    Public Property AgingDays(ByVal Index As Short) As Short 'Index limits 1 to 4
        Get
            Dim pbOffset As Short
            ' The result of LimitRange, not Index itself, is what enters the offset arithmetic.
            pbOffset = LimitRange(1, 4, Index)
            Return GetInt16(pbIndex, oAging + (((pbOffset - 1) * 18)))
        End Get
        Set(ByVal value As Short)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            PutInt16(pbIndex, oAging + (((pbOffset - 1) * 18)), value)
        End Set
    End Property
    ''' <summary>
    ''' The heading starts 2 bytes into each 18-byte entry, after the Int16 day count, and fills the
    ''' remaining 16 bytes. AgingHeading(3) in the version 21 layout starts at 4183 + 2 + 36 = 4221.
    ''' </summary>
    Public Property AgingHeading(ByVal Index As Short) As String 'Index limits 1 to 4,  Charlimit 16
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            Return GetString(pbIndex, oAging + 2 + (((pbOffset - 1) * 18)), 16)
        End Get
        Set(ByVal value As String)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            PutString(pbIndex, oAging + 2 + (((pbOffset - 1) * 18)), value, 16)
        End Set
    End Property
    ''' <summary>
    ''' Int32 taking 4 bytes, which is why the four account index offsets are 4 apart: 4167, 4171,
    ''' 4175 and 4179 in the version 21 layout. In the layout for versions below 11, all four
    ''' offsets are -1.
    ''' </summary>
    Public Property ARAccountIndex() As Integer 'Charlimit 8
        Get
            Return GetInt32(pbIndex, oARAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oARAccountIndex, value)
        End Set
    End Property
    ''' <summary>
    ''' From version 13 up, its offset equals oLastAccountUsed, so this flag addresses the first
    ''' byte of LastAccountUsed's Int32. Only the version 11 layout and the oldest layout give it a
    ''' separate byte.
    ''' </summary>
    Public Property AssignDepositTicketIDs() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oAssignDepositTicketIDs)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oAssignDepositTicketIDs, value)
        End Set
    End Property
    Public Property CashAccountIndex() As Integer 'Charlimit 8
        Get
            Return GetInt32(pbIndex, oCashAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oCashAccountIndex, value)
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
    Public Property COD() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oCOD)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oCOD, value)
        End Set
    End Property
    ''' <summary>
    ''' Amounts go through GetAmount and PutAmount, and the width reserved for each amount depends
    ''' on the layout. It is 20 bytes from version 19, 12 bytes in versions 13 to 18, and 8 bytes
    ''' below 13 (CreditLimit 490, ChargeFinanceCharges 498 at version 11).
    ''' </summary>
    Public Property CreditLimit() As Double 'Charlimit 16
        Get
            Return GetAmount(pbIndex, oCreditLimit)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oCreditLimit, value)
        End Set
    End Property
    ''' <summary>
    ''' Int32 directly followed by DefPrtStatementType's Int32; both offsets are -1 below version
    ''' 13.
    ''' </summary>
    Public Property CreditStatus() As Integer
        Get
            Return GetInt32(pbIndex, oCreditStatus)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oCreditStatus, value)
        End Set
    End Property
    ''' <summary>
    ''' For most text fields, the length passed to GetString and PutString is one more than the
    ''' character limit noted beside the property: 251 here for 250, and 21 elsewhere for 20.
    ''' </summary>
    Public Property CreditStatusMsg() As String 'charlimit 250
        Get
            Return Globals.GetString(pbIndex, oCreditStatusMsg, 251)
        End Get
        Set(ByVal value As String)
            Globals.PutString(pbIndex, oCreditStatusMsg, value, 251)
        End Set
    End Property
    ''' <summary>
    ''' The flag is byte 17 of the 18-byte entry, right after the 17-byte label.
    ''' CustomFieldEnabled(5) in the version 21 layout is 5507 + 72 + 17 = 5596, the byte just
    ''' before oNextQuoteNumber at 5597.
    ''' </summary>
    Public Property CustomFieldEnabled(ByVal Index As Short) As Boolean 'Index limits 1 to 5
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 5, Index)
            Return GetBooleanFromByte(pbIndex, oCustomLabel + (((pbOffset - 1) * 18)) + 17)
        End Get
        Set(ByVal value As Boolean)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 5, Index)
            PutBooleanToByte(pbIndex, oCustomLabel + (((pbOffset - 1) * 18)) + 17, value)
        End Set
    End Property
    ''' <summary>
    ''' Reads 17 bytes from the start of the entry, so the label and the enabled flag together fill
    ''' the 18-byte stride.
    ''' </summary>
    Public Property CustomFieldLabel(ByVal Index As Short) As String 'Index limits 1 to 5, Charlimit 16
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 5, Index)
            Return GetString(pbIndex, oCustomLabel + (((pbOffset - 1) * 18)), 17)
        End Get
        Set(ByVal value As String)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 5, Index)
            PutString(pbIndex, oCustomLabel + (((pbOffset - 1) * 18)), value, 17)
        End Set
    End Property
    ''' <summary>
    ''' Single 21-byte slot that directly follows the ten PaymentMethod entries.
    ''' </summary>
    Public Property DefaultPayMethod() As String   ' Pay Method of Customer, Charlimit 20
        Get
            Return GetString(pbIndex, oDefaultPayMethod, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oDefaultPayMethod, value, 21)
        End Set
    End Property
    Public Property DefPrtStatementType() As Integer
        Get
            Return GetInt32(pbIndex, oDefPrtStatementType)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDefPrtStatementType, value)
        End Set
    End Property
    ''' <summary>
    ''' Int32 that follows the 32-byte MerchantKey from version 18 and the 33-byte UserPswToMerchant
    ''' slot in versions 13 to 17; it is -1 below 13.
    ''' </summary>
    Public Property DepositDateOptions() As Integer
        Get
            Return GetInt32(pbIndex, oDepositDateOptions)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDepositDateOptions, value)
        End Set
    End Property
    Public Property DiscountDays() As Short
        Get
            Return GetInt16(pbIndex, oDiscountDays)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oDiscountDays, value)
        End Set
    End Property
    Public Property DiscountGLAccountIndex() As Integer 'Charlimit 8
        Get
            Return GetInt32(pbIndex, oDiscountGLAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oDiscountGLAccountIndex, value)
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
    ''' <summary>
    ''' Four Int16 values packed 2 bytes apart, 8 bytes in all. That is the gap from oDunningDays to
    ''' oPrintZeroBalance, 4617 to 4625 in the version 21 layout.
    ''' </summary>
    Public Property DunningDays(ByVal Index As Short) As Short 'Index limits 1 to 4,  Charlimit 3
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            Return GetInt16(pbIndex, oDunningDays + (((pbOffset - 1) * 2)))
        End Get
        Set(ByVal value As Short)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            PutInt16(pbIndex, oDunningDays + (((pbOffset - 1) * 2)), value)
        End Set
    End Property
    ''' <summary>
    ''' Entries are 80 bytes apart, so DunningMessage(2) in the version 21 layout starts at 4297 +
    ''' 80 = 4377.
    ''' </summary>
    Public Property DunningMessage(ByVal Index As Short) As String 'Index limits 1 to 4, Charlimit 32
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            Return GetString(pbIndex, oDunningMessage + (((pbOffset - 1) * 80)), 16)
        End Get
        Set(ByVal value As String)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 4, Index)
            PutString(pbIndex, oDunningMessage + (((pbOffset - 1) * 80)), value, 16)
        End Set
    End Property
    Public Property FCAnnualInterestRate() As Double 'Charlimit 10
        Get
            Return GetAmount(pbIndex, oFCAnnualInterestRate)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oFCAnnualInterestRate, value)
        End Set
    End Property
    ''' <summary>
    ''' 21-byte slot placed right after NextSONumber. From version 18 the merchant key block follows
    ''' it; in older computed layouts the five merchant text slots follow it.
    ''' </summary>
    Public Property FCAppearsAs() As String
        Get
            Return GetString(pbIndex, oFCAppearsAs, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oFCAppearsAs, value, 21)
        End Set
    End Property
    Public Property FCChargeInterest() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oFCChargeInterest)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oFCChargeInterest, value)
        End Set
    End Property
    Public Property FCDays() As Short
        Get
            Return GetInt16(pbIndex, oFCDays)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oFCDays, value)
        End Set
    End Property
    Public Property FCGLAccountIndex() As Integer
        Get
            Return GetInt32(pbIndex, oFCGLAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oFCGLAccountIndex, value)
        End Set
    End Property
    Public Property FCInterestAbove() As Double 'Charlimit 10
        Get
            Return GetAmount(pbIndex, oFCInterestAbove)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oFCInterestAbove, value)
        End Set
    End Property
    Public Property FCMinimum() As Double 'Charlimit 10
        Get
            Return GetAmount(pbIndex, oFCMinimum)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oFCMinimum, value)
        End Set
    End Property
    Public Property FCOverdueLimit() As Double 'Charlimit 20
        Get
            Return GetAmount(pbIndex, oFCOverdueLimit)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oFCOverdueLimit, value)
        End Set
    End Property
    ''' <summary>
    ''' Takes 80 bytes, matching the +80 step to oDefTaxCode in each computed layout and the 550 to
    ''' 630 gap at version 11.
    ''' </summary>
    Public Property FCWarningMessage() As String
        Get
            Return GetString(pbIndex, oFCWarningMessage, 80)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oFCWarningMessage, value, 80)
        End Set
    End Property
    Public Property GLSalesAccountIndex() As Integer
        Get
            Return GetInt32(pbIndex, oGLSalesAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oGLSalesAccountIndex, value)
        End Set
    End Property
    ''' <summary>
    ''' Uses the GetGUID and PutGuid helpers with a string value. Only layouts from version 14 give
    ''' oGUID a real offset, 2, right after the Int16 Index at 0.
    ''' </summary>
    Public Property GUID() As String
        Get
            Return GetGUID(pbIndex, oGUID)
        End Get
        Set(ByVal value As String)
            PutGuid(pbIndex, oGUID, value)
        End Set
    End Property
    ''' <summary>
    ''' Int16 at offset 0 in every layout, the one field whose position never changes with the
    ''' version.
    ''' </summary>
    Public Property Index() As Short
        Get
            Return GetInt16(pbIndex, oIndex)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oIndex, value)
        End Set
    End Property
    ''' <summary>
    ''' Below version 13 only 26 entries exist, so the upper bound drops to 26 before the index is
    ''' limited. Entry n's description starts at oItemTaxType + (n - 1) * 23. For example, entry 27
    ''' in the version 21 layout starts at 4886 + 598 = 5484, and its 23 bytes end at 5507, where
    ''' oCustomLabel begins.
    ''' </summary>
    Public Property ItemTaxTypeDescription(ByVal Index As Short) As String 'Index limits 1 to 27, charlimit 20
        Get
            Dim MaxIndex As Short = 27
            If ptVersion < 13 Then MaxIndex = 26
            Dim pbOffset As Short = LimitRange(1, MaxIndex, Index)
            Return GetString(pbIndex, oItemTaxType + (((pbOffset - 1) * 23)) + oItemTaxTypeDescription, 21)
        End Get
        Set(ByVal value As String)
            Dim MaxIndex As Short = 27
            If ptVersion < 13 Then MaxIndex = 26
            Dim pbOffset As Short = LimitRange(1, MaxIndex, Index)
            PutString(pbIndex, oItemTaxType + (((pbOffset - 1) * 23)) + oItemTaxTypeDescription, value, 21)
        End Set
    End Property
    ''' <summary>
    ''' Uses the same entry arithmetic as the description, plus 21 for the flag.
    ''' ItemTaxTypeTaxable(2) in the version 21 layout reads offset 4886 + 23 + 21 = 4930.
    ''' </summary>
    Public Property ItemTaxTypeTaxable(ByVal Index As Short) As Boolean 'Index limits 1 to 27
        Get
            Dim MaxIndex As Short = 27
            If ptVersion < 13 Then MaxIndex = 26
            Dim pbOffset As Short = LimitRange(1, MaxIndex, Index)
            Return GetBooleanFromByte(pbIndex, oItemTaxType + (((pbOffset - 1) * 23)) + oItemtaxTypeTaxable)
        End Get
        Set(ByVal value As Boolean)
            Dim MaxIndex As Short = 27
            If ptVersion < 13 Then MaxIndex = 26
            Dim pbOffset As Short = LimitRange(1, MaxIndex, Index)
            PutBooleanToByte(pbIndex, oItemTaxType + (((pbOffset - 1) * 23)) + oItemtaxTypeTaxable, value)
        End Set
    End Property
    ''' <summary>
    ''' Int32 whose offset, in layouts from version 13, is also used by AssignDepositTicketIDs; it
    ''' is -1 below 13.
    ''' </summary>
    Public Property LastAccountUsed() As Integer
        Get
            Return GetInt32(pbIndex, oLastAccountUsed)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oLastAccountUsed, value)
        End Set
    End Property
    ''' <summary>
    ''' Int32 at offset 18, just past the 16-byte span that starts at the GUID offset 2, in layouts
    ''' from version 14; it is -1 below that.
    ''' </summary>
    Public Property LastUpdateCounter() As Integer
        Get
            Return GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oLastUpdateCounter, value)
        End Set
    End Property
    ''' <summary>
    ''' Like Account_Nbr, this returns an empty string and discards writes whatever the version.
    ''' Merchant_TID, UserIdToMerchant and UserPswToMerchant behave the same way.
    ''' </summary>
    Public Property Merchant_ID() As String
        Get
            Return "".ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property Merchant_TID() As String
        Get
            Return "".ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Int32 that opens the merchant block present from version 18. The block holds this 4-byte key
    ''' id, the ID length byte, the 32-byte ID, the key length byte and the 32-byte key, 70 bytes
    ''' before oDepositDateOptions (5895 to 5965 at version 21).
    ''' </summary>
    Public Property MerchantKmsKeyId() As Integer
        Get
            Return GetInt32(pbIndex, oMerchantKmsKeyId)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oMerchantKmsKeyId, value)
        End Set
    End Property
    ''' <summary>
    ''' Reads the whole 32-byte slot. The MerchantIdLength byte just before it is a separate
    ''' property and is not applied here.
    ''' </summary>
    Public Property MerchantID() As String
        Get
            Return GetString(pbIndex, oMerchantId, 32)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oMerchantId, value, 32)
        End Set
    End Property
    ''' <summary>
    ''' Single byte read and written through GetByte and PutByte, placed between the key id and
    ''' MerchantID.
    ''' </summary>
    Public Property MerchantIdLength() As Byte
        Get
            Return GetByte(pbIndex, oMerchantIDLength)
        End Get
        Set(ByVal value As Byte)
            PutByte(pbIndex, oMerchantIDLength, value)
        End Set
    End Property
    ''' <summary>
    ''' 32-byte slot that follows the MerchantKeyLength byte; as with MerchantID, the length byte is
    ''' handled by its own property.
    ''' </summary>
    Public Property MerchantKey() As String
        Get
            Return GetString(pbIndex, oMerchantKey, 32)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oMerchantKey, value, 32)
        End Set
    End Property
    Public Property MerchantKeyLength() As Byte
        Get
            Return GetByte(pbIndex, oMerchantKeyLength)
        End Get
        Set(ByVal value As Byte)
            PutByte(pbIndex, oMerchantKeyLength, value)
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
    ''' <summary>
    ''' Part of a run of 21-byte strings laid end to end: NextCCM, NextEmailInvoice, NextEmailCCM
    ''' and NextEmailQuote. All four offsets are -1 below version 13.
    ''' </summary>
    Public Property NextCCM() As String
        Get
            Return GetString(pbIndex, oNextCCM, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextCCM, value, 21)
        End Set
    End Property
    Public Property NextEmailCCM() As String
        Get
            Return GetString(pbIndex, oNextEmailCCM, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextEmailCCM, value, 21)
        End Set
    End Property
    Public Property NextEmailQuote() As String
        Get
            Return GetString(pbIndex, oNextEmailQuote, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextEmailQuote, value, 21)
        End Set
    End Property
    Public Property NextEmailInvoice() As String
        Get
            Return GetString(pbIndex, oNextEmailInvoice, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextEmailInvoice, value, 21)
        End Set
    End Property
    ''' <summary>
    ''' Placed right after the AgeByDueDate byte in every layout: 4256 after 4255 at version 21, and
    ''' 91 after 90 at version 11.
    ''' </summary>
    Public Property NextInvoiceNumber() As String
        Get
            Return GetString(pbIndex, oNextInvoiceNumber, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextInvoiceNumber, value, 21)
        End Set
    End Property
    ''' <summary>
    ''' At version 18 the offset is the constant 10099, which equals oDefPrtStatementType 10095 + 4
    ''' under that layout's chain. Other layouts from 13 compute it, and older ones give -1.
    ''' </summary>
    Public Property NextProposal() As String
        Get
            Return GetString(pbIndex, oNextProposal, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextProposal, value, 21)
        End Set
    End Property
    Public Property NextQuoteNumber() As String
        Get
            Return GetString(pbIndex, oNextQuoteNumber, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextQuoteNumber, value, 21)
        End Set
    End Property
    Public Property NextSONumber() As String
        Get
            Return GetString(pbIndex, oNextSONumber, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, oNextSONumber, value, 21)
        End Set
    End Property
    Public ReadOnly Property NLabels() As Short  'Return number of custom labels
        Get
            Dim retn As Short = 0
            For i As Short = 1 To 5
                If GetBooleanFromByte(pbIndex, oCustomLabel + (((i - 1) * 18))) Then retn += 1
            Next
            Return retn
        End Get
    End Property
    ''' <summary>
    ''' Entries are 21 bytes apart. PaymentMethod(10) in the version 21 layout starts at 5622 + 189
    ''' = 5811 and ends at 5832, where oDefaultPayMethod begins.
    ''' </summary>
    Public Property PaymentMethod(ByVal Index As Short) As String 'Index limits 1 to 10, Charlimit 20
        Get
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 10, Index)
            Return GetString(pbIndex, oPaymentMethod + (((pbOffset - 1) * 21)), 21)
        End Get
        Set(ByVal value As String)
            Dim pbOffset As Short
            pbOffset = LimitRange(1, 10, Index)
            PutString(pbIndex, oPaymentMethod + (((pbOffset - 1) * 21)), value, 21)
        End Set
    End Property
    Public Property Prepaid() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrepaid)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrepaid, value)
        End Set
    End Property
    Public Property PrintAddress() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintAddress)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintAddress, value)
        End Set
    End Property
    Public Property PrintAnyActivity() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintAnyActivity)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintAnyActivity, value)
        End Set
    End Property
    Public Property PrintBalancesAtLeast() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintBalancesAtLeast)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintBalancesAtLeast, value)
        End Set
    End Property
    Public Property PrintFCWarning() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintFCWarning)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintFCWarning, value)
        End Set
    End Property
    Public Property PrintInvoicesAtLeast() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintInvoicesAtLeast)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintInvoicesAtLeast, value)
        End Set
    End Property
    ''' <summary>
    ''' Amount that follows the four one-byte print flags, PrintZeroBalance through
    ''' PrintInvoicesAtLeast; at version 21 it starts at 4625 + 4 = 4629.
    ''' </summary>
    Public Property PrintMinimumBalance() As Double 'Charlimit 16
        Get
            Return GetAmount(pbIndex, oPrintMinimumBalance)
        End Get
        Set(ByVal value As Double)
            PutAmount(pbIndex, oPrintMinimumBalance, value)
        End Set
    End Property
    ''' <summary>
    ''' Shares its byte with PrintNegativeBalanceChar, so a value written through one property is
    ''' what the other reads.
    ''' </summary>
    Public Property PrintNegativeBalance() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintNegativeBalance)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintNegativeBalance, value)
        End Set
    End Property
    ''' <summary>
    ''' Character view of the same byte as PrintNegativeBalance; the getter turns the raw byte into
    ''' a one-character string with ChrW.
    ''' </summary>
    Public Property PrintNegativeBalanceChar() As String
        Get
            Return ChrW(GetByte(pbIndex, oPrintNegativeBalance)).ToString
        End Get
        Set(ByVal value As String)
            Dim pbCode As Byte
            ' Only the string "A" stores the code of A; any other value, including Nothing or an
            ' empty string, stores the code of N.
            If value = "A" Then
                pbCode = Asc("A")
            Else
                pbCode = Asc("N")
            End If
            PutByte(pbIndex, oPrintNegativeBalance, pbCode)
        End Set
    End Property
    ''' <summary>
    ''' Int16 placed one amount-width after PrintMinimumBalance: 4649 at version 21, 8731 in
    ''' versions 17 and 18, and 472 at version 11.
    ''' </summary>
    Public Property PrintOverdueDays() As Short
        Get
            Return GetInt16(pbIndex, oPrintOverdueDays)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oPrintOverdueDays, value)
        End Set
    End Property
    Public Property PrintZeroBalance() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, oPrintZeroBalance)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, oPrintZeroBalance, value)
        End Set
    End Property
    ''' <summary>
    ''' Applies the same A-or-N mapping as PrintNegativeBalanceChar to the byte shared with
    ''' PrintZeroBalance.
    ''' </summary>
    Public Property PrintZeroBalanceChar() As String
        Get
            Return ChrW(GetByte(pbIndex, oPrintZeroBalance)).ToString
        End Get
        Set(ByVal value As String)
            Dim pbCode As Byte
            If value = "A" Then
                pbCode = Asc("A")
            Else
                pbCode = Asc("N")
            End If
            PutByte(pbIndex, oPrintZeroBalance, pbCode)
        End Set
    End Property
    Public Property TaxAccountIndex() As Integer
        Get
            Return GetInt32(pbIndex, oTaxAccountIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, oTaxAccountIndex, value)
        End Set
    End Property
    Public Property Unused2(ByVal index As Short) As Byte 'Index limits 1 to 20
        Get
            LimitRange(1, 20, index)
            Return GetByte(pbIndex, oUnused2)
        End Get
        Set(ByVal value As Byte)
            LimitRange(1, 20, index)
            PutByte(pbIndex, oUnused2, value)
        End Set
    End Property
    Public Property UserIdToMerchant() As String
        Get
            Return "".ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property UserPswToMerchant() As String
        Get
            Return "".ToString
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    'Set default customer data offsets based on version
    Private Sub SetVersionData()

        ' This runs before the version tests, so every layout older than 21 ends with
        ' oCreditStatusMsg at -1. Only the version 21 branch assigns it a real offset, so the two
        ' never conflict.
        If Not ptVersion >= 21 Then
            oCreditStatusMsg = -1
        End If


        ' The branches run from newest to oldest and each ends in Exit Sub, so exactly one layout
        ' applies. A higher version threshold must be tested before this one, or this branch would
        ' claim it.
        If ptVersion >= 21 Then
            oIndex = 0
            oGUID = 2
            oLastUpdateCounter = 18
            ' From ARAccountIndex to oPrintZeroBalance the offsets are literal numbers, each 4
            ' bytes later than in the version 19 layout (4167 against 4163).
            oARAccountIndex = 4167
            oCashAccountIndex = 4171
            oDiscountGLAccountIndex = 4175
            oTaxAccountIndex = 4179
            oAging = 4183
            oAgeByDueDate = 4255
            oNextInvoiceNumber = 4256
            oUnused2 = 4277
            oDunningMessage = 4297
            oDunningDays = 4617
            oPrintZeroBalance = 4625
            ' From here each offset is the previous one plus the previous field's width: 1 for
            ' flags, 2 for Int16, 4 for Int32 and 20 for amounts in this layout. For example,
            ' PrintZeroBalance is 4625, the next three flags are 4626 to 4628, PrintMinimumBalance
            ' is 4629 and PrintOverdueDays is 4649.
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            oPrintOverdueDays = oPrintMinimumBalance + 20
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 20
            oChargeFinanceCharges = oCreditLimit + 20
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            ' Fixed at 4709, 8 bytes past oDueAtEndOfMonth at 4701, the same 8-byte gap that the
            ' computed layouts add explicitly.
            oFCGLAccountIndex = 4709
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 20
            oFCInterestAbove = oFCOverdueLimit + 20
            oFCMinimum = oFCInterestAbove + 20
            oPrintFCWarning = oFCMinimum + 20
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            ' 27 item tax type entries of 23 bytes reserve 621 bytes, so with oItemTaxType at 4886
            ' the custom labels begin at 5507.
            oCustomLabel = oItemTaxType + (27 * 23)
            oNextQuoteNumber = oCustomLabel + (5 * 18)
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + (10 * 21)
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            ' The five merchant text offsets get -1 here; the key block computed below takes their
            ' place after oFCAppearsAs.
            oMerchant_ID = -1
            oMerchant_TID = -1
            oAccount_Nbr = -1
            oUserIdToMerchant = -1
            oUserPswToMerchant = -1
            ' Worked through for this layout: FCAppearsAs 5874, key id 5895, ID length 5899, ID
            ' 5900, key length 5932, key 5933 and DepositDateOptions 5965.
            oMerchantKmsKeyId = oFCAppearsAs + 21
            oMerchantIDLength = oMerchantKmsKeyId + 4
            oMerchantId = oMerchantIDLength + 1
            oMerchantKeyLength = oMerchantId + 32
            oMerchantKey = oMerchantKeyLength + 1
            oDepositDateOptions = oMerchantKey + 32
            oLastAccountUsed = oDepositDateOptions + 4
            oNextCCM = oLastAccountUsed + 4
            oNextEmailInvoice = oNextCCM + 21
            oNextEmailCCM = oNextEmailInvoice + 21
            oNextEmailQuote = oNextEmailCCM + 21
            oCreditStatus = oNextEmailQuote + 21
            oDefPrtStatementType = oCreditStatus + 4
            oNextProposal = oDefPrtStatementType + 4
            ' The one place CreditStatusMsg gets a real offset: 6086, directly after the 21-byte
            ' NextProposal at 6065.
            oCreditStatusMsg = oNextProposal + 21
            ' In this layout AssignDepositTicketIDs and LastAccountUsed share offset 5969, so both
            ' properties address the same position.
            oAssignDepositTicketIDs = oLastAccountUsed

            Exit Sub
        End If

        ' Covers versions from 19 up to below 21. It uses the same chain as version 21 but starts
        ' 4 bytes earlier and gives CreditStatusMsg no offset.
        If ptVersion >= 19 Then
            oIndex = 0
            oGUID = 2
            oLastUpdateCounter = 18
            oARAccountIndex = 4163
            oCashAccountIndex = 4167
            oDiscountGLAccountIndex = 4171
            oTaxAccountIndex = 4175
            oAging = 4179
            oAgeByDueDate = 4251
            oNextInvoiceNumber = 4252
            oUnused2 = 4273
            oDunningMessage = 4293
            oDunningDays = 4613
            oPrintZeroBalance = 4621
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            oPrintOverdueDays = oPrintMinimumBalance + 20
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 20
            oChargeFinanceCharges = oCreditLimit + 20
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            oFCGLAccountIndex = 4705
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 20
            oFCInterestAbove = oFCOverdueLimit + 20
            oFCMinimum = oFCInterestAbove + 20
            oPrintFCWarning = oFCMinimum + 20
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            oCustomLabel = oItemTaxType + (27 * 23)
            oNextQuoteNumber = oCustomLabel + (5 * 18)
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + (10 * 21)
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            oMerchant_ID = -1
            oMerchant_TID = -1
            oAccount_Nbr = -1
            oUserIdToMerchant = -1
            oUserPswToMerchant = -1
            oMerchantKmsKeyId = oFCAppearsAs + 21
            oMerchantIDLength = oMerchantKmsKeyId + 4
            oMerchantId = oMerchantIDLength + 1
            oMerchantKeyLength = oMerchantId + 32
            oMerchantKey = oMerchantKeyLength + 1
            oDepositDateOptions = oMerchantKey + 32
            oLastAccountUsed = oDepositDateOptions + 4
            oNextCCM = oLastAccountUsed + 4
            oNextEmailInvoice = oNextCCM + 21
            oNextEmailCCM = oNextEmailInvoice + 21
            oNextEmailQuote = oNextEmailCCM + 21
            oCreditStatus = oNextEmailQuote + 21
            oDefPrtStatementType = oCreditStatus + 4
            oNextProposal = oDefPrtStatementType + 4
            oAssignDepositTicketIDs = oLastAccountUsed
            Exit Sub
        End If

        ' Versions 17 and 18 share the front of the record, starting at 8257 and computing every
        ' offset by adding field widths, with 12-byte amounts. The nested test only chooses the
        ' part after oFCAppearsAs.
        If ptVersion >= 17 Then
            oIndex = 0
            oGUID = 2
            oLastUpdateCounter = 18
            oARAccountIndex = 8257
            oCashAccountIndex = oARAccountIndex + 4
            oDiscountGLAccountIndex = oCashAccountIndex + 4
            oTaxAccountIndex = oDiscountGLAccountIndex + 4
            oAging = oTaxAccountIndex + 4
            ' 72 bytes for the four 18-byte aging entries.
            oAgeByDueDate = oAging + 72
            oNextInvoiceNumber = oAgeByDueDate + 1
            oUnused2 = oNextInvoiceNumber + 21
            oDunningMessage = oUnused2 + 20
            ' 320 bytes for the four 80-byte dunning messages, then 8 bytes for the four Int16
            ' dunning day counts.
            oDunningDays = oDunningMessage + 320
            oPrintZeroBalance = oDunningDays + 8
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            ' Amount fields take 12 bytes in this layout, rather than the 20 of versions 19 and
            ' up.
            oPrintOverdueDays = oPrintMinimumBalance + 12
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 12
            oChargeFinanceCharges = oCreditLimit + 12
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            ' Skips 8 bytes after the last due-date flag, the same gap that the literal offsets of
            ' later layouts keep.
            oFCGLAccountIndex = oDueAtEndOfMonth + 8
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 12
            oFCInterestAbove = oFCOverdueLimit + 12
            oFCMinimum = oFCInterestAbove + 12
            oPrintFCWarning = oFCMinimum + 12
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            oCustomLabel = oItemTaxType + (27 * 23)
            ' 90 is five custom label entries of 18 bytes; likewise, 210 below is ten payment
            ' methods of 21 bytes.
            oNextQuoteNumber = oCustomLabel + 90
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + 210
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            ' From version 18 the merchant key block replaces the five text slots. Computed from
            ' oFCAppearsAs at 9908, this gives the key id at 9929 and DefPrtStatementType at
            ' 10095.
            If ptVersion >= 18 Then
                oMerchant_ID = -1
                oMerchant_TID = -1
                oAccount_Nbr = -1
                oUserIdToMerchant = -1
                oUserPswToMerchant = -1
                oMerchantKmsKeyId = oFCAppearsAs + 21
                oMerchantIDLength = oMerchantKmsKeyId + 4
                oMerchantId = oMerchantIDLength + 1
                oMerchantKeyLength = oMerchantId + 32
                oMerchantKey = oMerchantKeyLength + 1
                oDepositDateOptions = oMerchantKey + 32
                oLastAccountUsed = oDepositDateOptions + 4
                oNextCCM = oLastAccountUsed + 4
                oNextEmailInvoice = oNextCCM + 21
                oNextEmailCCM = oNextEmailInvoice + 21
                oNextEmailQuote = oNextEmailCCM + 21
                oCreditStatus = oNextEmailQuote + 21
                oDefPrtStatementType = oCreditStatus + 4
                ' Written as a constant here; 10095 + 4 from the chain above gives the same 10099.
                oNextProposal = 10099
            Else
                ' Version 17 keeps the text slots, three of 31 bytes and two of 33 bytes starting
                ' at 9929, so oDepositDateOptions lands at 9929 + 93 + 66 = 10088.
                oMerchant_ID = oFCAppearsAs + 21
                oMerchant_TID = oMerchant_ID + 31
                oAccount_Nbr = oMerchant_TID + 31
                oUserIdToMerchant = oAccount_Nbr + 31
                oUserPswToMerchant = oUserIdToMerchant + 33
                ' The key-block offsets are -1 in this layout.
                oMerchantKmsKeyId = -1
                oMerchantIDLength = -1
                oMerchantId = -1
                oMerchantKeyLength = -1
                oMerchantKey = -1
                oDepositDateOptions = oUserPswToMerchant + 33
                oLastAccountUsed = oDepositDateOptions + 4
                oNextCCM = oLastAccountUsed + 4
                oNextEmailInvoice = oNextCCM + 21
                oNextEmailCCM = oNextEmailInvoice + 21
                oNextEmailQuote = oNextEmailCCM + 21
                oCreditStatus = oNextEmailQuote + 21
                oDefPrtStatementType = oCreditStatus + 4
                oNextProposal = oDefPrtStatementType + 4
            End If
            ' Set after the nested test, so both version 17 and version 18 take whichever
            ' oLastAccountUsed was chosen: 10092 or 10003.
            oAssignDepositTicketIDs = oLastAccountUsed
            Exit Sub
        End If
        ' Version 16 uses the version 17 chain with the merchant text slots, starting at 7237
        ' instead of 8257.
        If ptVersion >= 16 Then
            oIndex = 0
            oGUID = 2
            oLastUpdateCounter = 18
            oARAccountIndex = 7237
            oCashAccountIndex = oARAccountIndex + 4
            oDiscountGLAccountIndex = oCashAccountIndex + 4
            oTaxAccountIndex = oDiscountGLAccountIndex + 4
            oAging = oTaxAccountIndex + 4
            oAgeByDueDate = oAging + 72
            oNextInvoiceNumber = oAgeByDueDate + 1
            oUnused2 = oNextInvoiceNumber + 21
            oDunningMessage = oUnused2 + 20
            oDunningDays = oDunningMessage + 320
            oPrintZeroBalance = oDunningDays + 8
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            oPrintOverdueDays = oPrintMinimumBalance + 12
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 12
            oChargeFinanceCharges = oCreditLimit + 12
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            oFCGLAccountIndex = oDueAtEndOfMonth + 8
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 12
            oFCInterestAbove = oFCOverdueLimit + 12
            oFCMinimum = oFCInterestAbove + 12
            oPrintFCWarning = oFCMinimum + 12
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            oCustomLabel = oItemTaxType + (27 * 23)
            oNextQuoteNumber = oCustomLabel + 90
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + 210
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            oMerchant_ID = oFCAppearsAs + 21
            oMerchant_TID = oMerchant_ID + 31
            oAccount_Nbr = oMerchant_TID + 31
            oUserIdToMerchant = oAccount_Nbr + 31
            oUserPswToMerchant = oUserIdToMerchant + 33
            oDepositDateOptions = oUserPswToMerchant + 33
            oLastAccountUsed = oDepositDateOptions + 4
            oNextCCM = oLastAccountUsed + 4
            oNextEmailInvoice = oNextCCM + 21
            oNextEmailCCM = oNextEmailInvoice + 21
            oNextEmailQuote = oNextEmailCCM + 21
            oCreditStatus = oNextEmailQuote + 21
            oDefPrtStatementType = oCreditStatus + 4
            oNextProposal = oDefPrtStatementType + 4
            oAssignDepositTicketIDs = oLastAccountUsed
            Exit Sub
        End If
        ' Versions 14 and 15 use the same chain, starting at 5149.
        If ptVersion >= 14 Then
            oIndex = 0
            oGUID = 2
            oLastUpdateCounter = 18
            oARAccountIndex = 5149
            oCashAccountIndex = oARAccountIndex + 4
            oDiscountGLAccountIndex = oCashAccountIndex + 4
            oTaxAccountIndex = oDiscountGLAccountIndex + 4
            oAging = oTaxAccountIndex + 4
            oAgeByDueDate = oAging + 72
            oNextInvoiceNumber = oAgeByDueDate + 1
            oUnused2 = oNextInvoiceNumber + 21
            oDunningMessage = oUnused2 + 20
            oDunningDays = oDunningMessage + 320
            oPrintZeroBalance = oDunningDays + 8
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            oPrintOverdueDays = oPrintMinimumBalance + 12
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 12
            oChargeFinanceCharges = oCreditLimit + 12
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            oFCGLAccountIndex = oDueAtEndOfMonth + 8
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 12
            oFCInterestAbove = oFCOverdueLimit + 12
            oFCMinimum = oFCInterestAbove + 12
            oPrintFCWarning = oFCMinimum + 12
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            oCustomLabel = oItemTaxType + (27 * 23)
            oNextQuoteNumber = oCustomLabel + 90
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + 210
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            oMerchant_ID = oFCAppearsAs + 21
            oMerchant_TID = oMerchant_ID + 31
            oAccount_Nbr = oMerchant_TID + 31
            oUserIdToMerchant = oAccount_Nbr + 31
            oUserPswToMerchant = oUserIdToMerchant + 33
            oDepositDateOptions = oUserPswToMerchant + 33
            oLastAccountUsed = oDepositDateOptions + 4
            oNextCCM = oLastAccountUsed + 4
            oNextEmailInvoice = oNextCCM + 21
            oNextEmailCCM = oNextEmailInvoice + 21
            oNextEmailQuote = oNextEmailCCM + 21
            oCreditStatus = oNextEmailQuote + 21
            oDefPrtStatementType = oCreditStatus + 4
            oNextProposal = oDefPrtStatementType + 4
            oAssignDepositTicketIDs = oLastAccountUsed
            Exit Sub
        End If
        ' Version 13 is the version 14 chain started 20 bytes earlier, at 5129, with the GUID and
        ' LastUpdateCounter offsets set to -1.
        If ptVersion >= 13 Then
            oIndex = 0
            oGUID = -1
            oLastUpdateCounter = -1
            oARAccountIndex = 5129
            oCashAccountIndex = oARAccountIndex + 4
            oDiscountGLAccountIndex = oCashAccountIndex + 4
            oTaxAccountIndex = oDiscountGLAccountIndex + 4
            oAging = oTaxAccountIndex + 4
            oAgeByDueDate = oAging + 72
            oNextInvoiceNumber = oAgeByDueDate + 1
            oUnused2 = oNextInvoiceNumber + 21
            oDunningMessage = oUnused2 + 20
            oDunningDays = oDunningMessage + 320
            oPrintZeroBalance = oDunningDays + 8
            oPrintNegativeBalance = oPrintZeroBalance + 1
            oPrintBalancesAtLeast = oPrintNegativeBalance + 1
            oPrintInvoicesAtLeast = oPrintBalancesAtLeast + 1
            oPrintMinimumBalance = oPrintInvoicesAtLeast + 1
            oPrintOverdueDays = oPrintMinimumBalance + 12
            oPrintAnyActivity = oPrintOverdueDays + 2
            oPrintAddress = oPrintAnyActivity + 1
            oNetDueDays = oPrintAddress + 1
            oDiscountDays = oNetDueDays + 2
            oDiscountPercent = oDiscountDays + 2
            oCreditLimit = oDiscountPercent + 12
            oChargeFinanceCharges = oCreditLimit + 12
            oCOD = oChargeFinanceCharges + 1
            oPrepaid = oCOD + 1
            oDueOnDayOfNextMonth = oPrepaid + 1
            oDueAtEndOfMonth = oDueOnDayOfNextMonth + 1
            oFCGLAccountIndex = oDueAtEndOfMonth + 8
            oFCDays = oFCGLAccountIndex + 4
            oFCChargeInterest = oFCDays + 2
            oFCAnnualInterestRate = oFCChargeInterest + 1
            oFCOverdueLimit = oFCAnnualInterestRate + 12
            oFCInterestAbove = oFCOverdueLimit + 12
            oFCMinimum = oFCInterestAbove + 12
            oPrintFCWarning = oFCMinimum + 12
            oFCWarningMessage = oPrintFCWarning + 1
            oDefTaxCode = oFCWarningMessage + 80
            oItemTaxType = oDefTaxCode + 9
            oCustomLabel = oItemTaxType + (27 * 23)
            oNextQuoteNumber = oCustomLabel + 90
            oGLSalesAccountIndex = oNextQuoteNumber + 21
            oPaymentMethod = oGLSalesAccountIndex + 4
            oDefaultPayMethod = oPaymentMethod + 210
            oNextSONumber = oDefaultPayMethod + 21
            oFCAppearsAs = oNextSONumber + 21
            oMerchant_ID = oFCAppearsAs + 21
            oMerchant_TID = oMerchant_ID + 31
            oAccount_Nbr = oMerchant_TID + 31
            oUserIdToMerchant = oAccount_Nbr + 31
            oUserPswToMerchant = oUserIdToMerchant + 33
            oDepositDateOptions = oUserPswToMerchant + 33
            oLastAccountUsed = oDepositDateOptions + 4
            oNextCCM = oLastAccountUsed + 4
            oNextEmailInvoice = oNextCCM + 21
            oNextEmailCCM = oNextEmailInvoice + 21
            oNextEmailQuote = oNextEmailCCM + 21
            oCreditStatus = oNextEmailQuote + 21
            oDefPrtStatementType = oCreditStatus + 4
            oNextProposal = oDefPrtStatementType + 4
            oAssignDepositTicketIDs = oLastAccountUsed
            Exit Sub
        End If
        ' Versions 11 and 12 use literal offsets with no chain. Amounts are 8 bytes apart here,
        ' and the item tax block from 639 to 1237 holds 598 bytes, which is 26 entries of 23
        ' bytes. That matches the 26-entry limit the item tax type properties apply below version
        ' 13.
        If ptVersion >= 11 Then
            oIndex = 0
            oGUID = -1
            oLastUpdateCounter = -1
            oARAccountIndex = 2
            oCashAccountIndex = 6
            oDiscountGLAccountIndex = 10
            oTaxAccountIndex = 14
            oAging = 18
            oAgeByDueDate = 90
            oNextInvoiceNumber = 91
            oUnused2 = 112
            oDunningMessage = 132
            oDunningDays = 452
            oPrintZeroBalance = 460
            oPrintNegativeBalance = 461
            oPrintBalancesAtLeast = 462
            oPrintInvoicesAtLeast = 463
            oPrintMinimumBalance = 464
            oPrintOverdueDays = 472
            oPrintAnyActivity = 474
            oPrintAddress = 475
            oNetDueDays = 478
            oDiscountDays = 480
            oDiscountPercent = 482
            oCreditLimit = 490
            oChargeFinanceCharges = 498
            oCOD = 499
            oPrepaid = 500
            oDueOnDayOfNextMonth = 501
            oDueAtEndOfMonth = 502
            oFCGLAccountIndex = 510
            oFCDays = 514
            oFCChargeInterest = 516
            oFCAnnualInterestRate = 517
            oFCOverdueLimit = 525
            oFCInterestAbove = 533
            oFCMinimum = 541
            oPrintFCWarning = 549
            oFCWarningMessage = 550
            oDefTaxCode = 630
            oItemTaxType = 639
            oCustomLabel = 1237
            oNextQuoteNumber = 1327
            oGLSalesAccountIndex = 1348
            oPaymentMethod = 1352
            oDefaultPayMethod = 1562
            oNextSONumber = 1583
            oFCAppearsAs = 1604
            oMerchant_ID = 1625
            oMerchant_TID = 1656
            oAccount_Nbr = 1687
            oUserIdToMerchant = 1718
            oUserPswToMerchant = 1751
            ' In this layout AssignDepositTicketIDs has its own byte at 1784, right after the
            ' 33-byte UserPswToMerchant slot at 1751.
            oAssignDepositTicketIDs = 1784
            ' Fields that only later layouts place are given -1 here.
            oDepositDateOptions = -1
            oLastAccountUsed = -1
            oNextCCM = -1
            oNextEmailInvoice = -1
            oNextEmailCCM = -1
            oNextEmailQuote = -1
            oCreditStatus = -1
            oDefPrtStatementType = -1
            oNextProposal = -1
        Else  'Version 2 data offsets

            ' Every version below 11 takes this layout. The four account index offsets are -1
            ' here, and the aging block starts at 66.
            oIndex = 0
            oGUID = -1
            oLastUpdateCounter = -1
            oARAccountIndex = -1
            oCashAccountIndex = -1
            oDiscountGLAccountIndex = -1
            oTaxAccountIndex = -1
            oAging = 66
            oAgeByDueDate = 138
            oNextInvoiceNumber = 139
            oUnused2 = 160
            oDunningMessage = 180
            oDunningDays = 500
            oPrintZeroBalance = 508
            oPrintNegativeBalance = 509
            oPrintBalancesAtLeast = 510
            oPrintInvoicesAtLeast = 511
            oPrintMinimumBalance = 512
            oPrintOverdueDays = 520
            oPrintAnyActivity = 522
            oPrintAddress = 523
            oNetDueDays = 526
            oDiscountDays = 528
            oDiscountPercent = 530
            oCreditLimit = 538
            oChargeFinanceCharges = 546
            oCOD = 547
            oPrepaid = 548
            oDueOnDayOfNextMonth = 549
            oDueAtEndOfMonth = 550
            ' oFCGLAccountIndex at 558 is followed by oFCDays at 574, a 16-byte step instead of
            ' the 4 bytes used in the later layouts.
            oFCGLAccountIndex = 558
            oFCDays = 574
            oFCChargeInterest = 576
            oFCAnnualInterestRate = 577
            oFCOverdueLimit = 585
            oFCInterestAbove = 593
            oFCMinimum = 601
            oPrintFCWarning = 609
            oFCWarningMessage = 610
            oDefTaxCode = 690
            oItemTaxType = 699
            oCustomLabel = 1297
            oNextQuoteNumber = 1377
            ' GLSalesAccountIndex spans 16 bytes here (1398 to oPaymentMethod at 1414), against 4
            ' bytes in the version 11 layout (1348 to 1352).
            oGLSalesAccountIndex = 1398
            oPaymentMethod = 1414
            oDefaultPayMethod = 1624
            oNextSONumber = 1645
            oFCAppearsAs = 1666
            oMerchant_ID = 1687
            oMerchant_TID = 1718
            oAccount_Nbr = 1749
            oUserIdToMerchant = 1782
            oUserPswToMerchant = 1815
            ' AssignDepositTicketIDs sits at 1848, 33 bytes after UserPswToMerchant at 1815.
            oAssignDepositTicketIDs = 1848
            oDepositDateOptions = -1
            oLastAccountUsed = -1
            oNextCCM = -1
            oNextEmailInvoice = -1
            oNextEmailCCM = -1
            oNextEmailQuote = -1
            oCreditStatus = -1
            oDefPrtStatementType = -1
            oNextProposal = -1

        End If

    End Sub

End Class
End Namespace
