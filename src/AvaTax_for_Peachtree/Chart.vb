' Reads and writes the fields of one general-ledger chart record held in a shared record buffer,
' addressing each field by a byte offset that depends on the Peachtree version. Initialize must
' run first: it stores the buffer slot, reads the version from ThreadArray and calls
' SetVersionData, which sets every offset field. After that, each property passes pbIndex and its
' offset to a buffer helper such as GetString or PutAmount. An offset of -1 marks a field that the
' version's layout lacks. The Budget, Revised, HasPurgedTrx and purged-balance properties test for
' -1, returning 0.0 or False and skipping writes.
Namespace AvaTax_for_Peachtree
''' <summary>
''' ComClass exposes the class to COM under its class, interface and event GUIDs; changing any of
''' them changes the identity that registered COM clients bind to.
''' </summary>
<ComClass("91DBDE95-E55F-4706-9353-C6DA51E9F3BD", "EA723389-4E38-44dd-B2F6-9C7D94AD3697", "7788FF9C-4B4D-4733-94C1-D62B9AA061F0")>
Public Class Chart

    ''' <summary>
    ''' Slot number passed to every buffer helper and used to index ThreadArray; only Initialize
    ''' sets it.
    ''' </summary>
    Private pbIndex As Short
    ''' <summary>
    ''' Peachtree version read in Initialize; SetVersionData and the Budget setter branch on it. For
    ''' example, 16.5 takes the 14.0 branch with the purged fields present.
    ''' </summary>
    Private ptVersion As Double
    ' -------------------
    ' Field Offsets
    Private osAccountDescription As Short
    Private osAccountId As Short
    Private osAccountType As Short
    Private osBudget As Short
    Private osDetail As Short
    ''' <summary>
    ''' The three detail offsets are relative to the start of one period's group, not to the record;
    ''' osDetail or osPurgedBalance supplies the base.
    ''' </summary>
    Private osDetailDebit As Short
    Private osDetailCredit As Short
    Private osDetailActivity As Short
    Private oseCheckID As Short
    Private osGL1099Index As Short
    Private osGUID As Short
    Private osHasPurgedTrx As Short
    Private osInactive As Short
    Private osIndex As Short
    Private osLastDepositTicket As Short
    Private osLastUpdateCounter As Short
    Private osNextEmailReceipt As Short
    Private osNextRef As Short
    Private osPurgedBalance As Short
    Private osReceiptNum As Short
    Private osRevised As Short
    Private osTaxCode As Short
    ''' <summary>
    ''' Width in bytes of one stored amount: 8, 12 or 20 depending on the version. One debit, credit
    ''' and activity group therefore spans three times this.
    ''' </summary>
    Private osAmountSize As Short
    '---------------------

    Public Function Initialize(pbNumber As Short) As Boolean
        pbIndex = pbNumber
        ' A negative slot returns False before the version is read, so SetVersionData never runs
        ' and no offsets are assigned.
        If pbIndex < 0 Then
            Return False
        Else
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            ' Must follow the version read, since every offset is chosen from ptVersion.
            SetVersionData()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Clears the buffer, then writes 0.0 through PutAmount into every detail, budget, revised and
    ''' purged-balance slot, skipping any block whose offset is -1. Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ClearBuffer(pbIndex)

        For I As Short = 0 To 41
            PutAmount(pbIndex, osDetail + osDetailActivity + 3 * I * osAmountSize, 0.0#)
            PutAmount(pbIndex, osDetail + osDetailCredit + 3 * I * osAmountSize, 0.0#)
            PutAmount(pbIndex, osDetail + osDetailDebit + 3 * I * osAmountSize, 0.0#)
        Next

        ' 56 budget and revised slots, the same 0..55 range that the Budget and Revised properties
        ' use.
        For I As Short = 0 To 55
            If osBudget >= 0 Then PutAmount(pbIndex, osBudget + I * osAmountSize, 0.0#)
            If osRevised >= 0 Then PutAmount(pbIndex, osRevised + I * osAmountSize, 0.0#)
        Next

        ' 15 journals, laid out like the detail triples but based at osPurgedBalance.
        For I As Short = 0 To 14
            If osPurgedBalance >= 0 Then PutAmount(pbIndex, osPurgedBalance + osDetailCredit + 3 * I * osAmountSize, 0.0#)
            If osPurgedBalance >= 0 Then PutAmount(pbIndex, osPurgedBalance + osDetailDebit + 3 * I * osAmountSize, 0.0#)
            If osPurgedBalance >= 0 Then PutAmount(pbIndex, osPurgedBalance + osDetailActivity + 3 * I * osAmountSize, 0.0#)
        Next

        Return 0
    End Function

    ''' <summary>
    ''' 31-byte field at offset 18 in every version; 18 + 31 = 49, which is where Inactive sits from
    ''' V11 on.
    ''' </summary>
    Public Property AccountDescription() As String
        Get
            AccountDescription = GetString(pbIndex, osAccountDescription, 31)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osAccountDescription, value, 31)
        End Set
    End Property

    Public Property AccountID() As String
        Get
            ' 16 bytes from offset 0, so AccountType follows at 16, and because it is two bytes
            ' wide the description starts at 18.
            AccountID = GetString(pbIndex, osAccountId, 16)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osAccountId, value, 16)
        End Set
    End Property

    Public Property AccountType() As Short
        Get
            AccountType = GetInt16(pbIndex, osAccountType)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, osAccountType, value)
        End Set
    End Property

    ''' <summary>
    ''' Maps the account-type code passed as the argument, not the stored AccountType, to its label.
    ''' -1 and any unlisted code, such as 3 or 7, give an empty string.
    ''' </summary>
    Public ReadOnly Property AccountTypeDescription(AccountType As Short) As String
        Get
            Select Case AccountType
                Case -1
                    AccountTypeDescription = String.Empty
                Case 0
                    AccountTypeDescription = "Cash"
                Case 1
                    AccountTypeDescription = "Accounts Receivable"
                Case 2
                    AccountTypeDescription = "Inventory"
                Case 4
                    AccountTypeDescription = "Other Current Assets"
                Case 5
                    AccountTypeDescription = "Fixed Assets"
                Case 6
                    AccountTypeDescription = "Accumulated Depreciation"
                Case 8
                    AccountTypeDescription = "Other Assets"
                Case 10
                    AccountTypeDescription = "Accounts Payable"
                Case 12
                    AccountTypeDescription = "Other Current Liabilities"
                Case 14
                    AccountTypeDescription = "Long Term Liabilities"
                Case 16
                    AccountTypeDescription = "Equity-doesn't close"
                Case 18
                    AccountTypeDescription = "Equity-Retained Earnings"
                Case 19
                    AccountTypeDescription = "Equity-gets closed"
                Case 21
                    AccountTypeDescription = "Income"
                Case 23
                    AccountTypeDescription = "Cost of Sales"
                Case 24
                    AccountTypeDescription = "Expenses"
                Case Else
                    AccountTypeDescription = String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Net activity for one period. With V2019 offsets, index 2 reads at 70 + 40 + 3 * 2 * 20 =
    ''' 230.
    ''' </summary>
    Public Property Activity(Index As Short) As Double
        Get
            ' The index goes through LimitRange(0, 41) so that it stays within the 42 period
            ' triples.
            Index = LimitRange(0, 41, Index)
            Activity = GetAmount(pbIndex, osDetail + osDetailActivity + 3 * Index * osAmountSize)
        End Get
        Set(ByVal value As Double)
            Index = LimitRange(0, 41, Index)
            PutAmount(pbIndex, osDetail + osDetailActivity + 3 * Index * osAmountSize, value)
        End Set
    End Property

    ''' <summary>
    ''' Returns 0.0 without reading the buffer when the version has no budget block, which is the
    ''' case from V2014 on.
    ''' </summary>
    Public Property Budget(Index As Short) As Double
        Get
            Index = LimitRange(0, 55, Index)
            If osBudget < 0 Then
                Budget = 0.0#
            Else
                Budget = GetAmount(pbIndex, osBudget + Index * osAmountSize)
            End If
        End Get
        Set(ByVal value As Double)
            Index = LimitRange(0, 55, Index)
            ' Before V11 the budget block holds only 42 amounts: 1057 + 42 * 8 = 1393, where
            ' Inactive starts. The setter therefore narrows the index to 0..41 for those versions.
            If ptVersion < 11.0 Then Index = LimitRange(0, 41, Index)
            If osBudget >= 0 Then
                PutAmount(pbIndex, osBudget + Index * osAmountSize, value)
            End If
        End Set
    End Property

    Public Property Credit(Index As Short) As Double
        Get
            Index = LimitRange(0, 41, Index)
            ' Middle amount of the period triple. With V2014 offsets, index 1 is at 70 + 12 + 3 *
            ' 1 * 12 = 118.
            Credit = GetAmount(pbIndex, osDetail + osDetailCredit + 3 * Index * osAmountSize)
        End Get
        Set(ByVal value As Double)
            Index = LimitRange(0, 41, Index)
            PutAmount(pbIndex, osDetail + osDetailCredit + 3 * Index * osAmountSize, value)
        End Set
    End Property

    Public Property Debit(Index As Short) As Double
        Get
            Index = LimitRange(0, 41, Index)
            ' First amount of the triple, so osDetailDebit is 0 in every version and index 0 lands
            ' exactly on osDetail.
            Debit = GetAmount(pbIndex, osDetail + osDetailDebit + 3 * Index * osAmountSize)
        End Get
        Set(ByVal value As Double)
            Index = LimitRange(0, 41, Index)
            PutAmount(pbIndex, osDetail + osDetailDebit + 3 * Index * osAmountSize, value)
        End Set
    End Property

    ''' <summary>
    ''' Only versions before V11 give this field an offset (1432); every later layout sets -1.
    ''' </summary>
    Public Property eCheckID() As Short
        Get
            eCheckID = GetInt16(pbIndex, oseCheckID)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, oseCheckID, value)
        End Set
    End Property

    Public Property GL1099Index() As Short
        Get
            GL1099Index = GetInt16(pbIndex, osGL1099Index)
        End Get
        Set(ByVal value As Short)
            PutInt16(pbIndex, osGL1099Index, value)
        End Set
    End Property

    ''' <summary>
    ''' Like AccountTypeDescription, decodes the code passed in rather than the stored GL1099Index.
    ''' -1 and codes outside 0..13 give an empty string.
    ''' </summary>
    Public ReadOnly Property GL1099Description(GL1099Index As Short) As String
        Get
            Select Case GL1099Index
                Case -1
                    GL1099Description = String.Empty
                Case 0
                    GL1099Description = "NT Box 1 or Misc 7"
                Case 1
                    GL1099Description = "1099-MISC, Box 7"
                Case 2
                    GL1099Description = "1099-INT, Box 1"
                Case 3
                    GL1099Description = "None"
                Case 4
                    GL1099Description = "1099-MISC, Box 1"
                Case 5
                    GL1099Description = "1099-MISC, Box 2"
                Case 6
                    GL1099Description = "1099-MISC, Box 3"
                Case 7
                    GL1099Description = "1099-MISC, Box 5"
                Case 8
                    GL1099Description = "1099-MISC, Box 6"
                Case 9
                    GL1099Description = "1099-MISC, Box 8"
                Case 10
                    GL1099Description = "1099-MISC, Box 9"
                Case 11
                    GL1099Description = "1099-MISC, Box 10"
                Case 12
                    GL1099Description = "1099-MISC, Box 13"
                Case 13
                    GL1099Description = "1099-MISC, Box 14"
                Case Else
                    GL1099Description = String.Empty
            End Select
        End Get
    End Property

    ''' <summary>
    ''' 16-byte GUID at offset 50 from V11 on, so Index follows at 66. V2010 keeps it at 1466, and
    ''' earlier versions set -1.
    ''' </summary>
    Public Property GUID() As String
        Get
            GUID = GetGUID(pbIndex, osGUID)
        End Get
        Set(ByVal value As String)
            PutGuid(pbIndex, osGUID, value)
        End Set
    End Property

    ''' <summary>
    ''' One flag byte per journal 0..14. The 15 bytes end exactly where the purged balances start,
    ''' for example 1673 + 15 = 1688 for V2016.
    ''' </summary>
    Public Property HasPurgedTrx(JournalID As Short) As Boolean
        Get
            If osHasPurgedTrx >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                HasPurgedTrx = GetBooleanFromByte(pbIndex, osHasPurgedTrx + JournalID)
            Else
                HasPurgedTrx = False
            End If
        End Get
        Set(ByVal value As Boolean)
            If osHasPurgedTrx >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                PutBooleanToByte(pbIndex, osHasPurgedTrx + JournalID, value)
            End If
        End Set
    End Property

    Public Property Inactive() As Boolean
        Get
            Inactive = GetBooleanFromByte(pbIndex, osInactive)
        End Get
        Set(ByVal value As Boolean)
            PutBooleanToByte(pbIndex, osInactive, value)
        End Set
    End Property

    ''' <summary>
    ''' Four-byte integer at 66; 66 + 4 = 70 is where the detail block starts from V11 on.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Index = GetInt32(pbIndex, osIndex)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, osIndex, value)
        End Set
    End Property

    Public Property LastDepositTicket() As String
        Get
            LastDepositTicket = GetString(pbIndex, osLastDepositTicket, 9)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osLastDepositTicket, value, 9)
        End Set
    End Property

    ''' <summary>
    ''' The offset is -1 before V2014.
    ''' </summary>
    Public Property LastUpdateCounter() As Integer
        Get
            LastUpdateCounter = GetInt32(pbIndex, osLastUpdateCounter)
        End Get
        Set(ByVal value As Integer)
            PutInt32(pbIndex, osLastUpdateCounter, value)
        End Set
    End Property

    Public Property NextEmailReceipt() As String
        Get
            NextEmailReceipt = GetString(pbIndex, osNextEmailReceipt, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osNextEmailReceipt, value, 21)
        End Set
    End Property

    Public Property NextRef() As String
        Get
            NextRef = GetString(pbIndex, osNextRef, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osNextRef, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Purged balances reuse the detail triple layout, one triple per journal. For V2016, the
    ''' journal 3 credit is at 1688 + 12 + 3 * 3 * 12 = 1808.
    ''' </summary>
    Public Property PurgedBalanceCredit(JournalID As Short) As Double
        Get
            If osPurgedBalance < 0 Then
                PurgedBalanceCredit = 0.0#
            Else
                JournalID = LimitRange(0, 14, JournalID)
                PurgedBalanceCredit = GetAmount(pbIndex, osPurgedBalance + osDetailCredit + 3 * JournalID * osAmountSize)
            End If
        End Get
        Set(ByVal value As Double)
            If osPurgedBalance >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                PutAmount(pbIndex, osPurgedBalance + osDetailCredit + 3 * JournalID * osAmountSize, value)
            End If
        End Set
    End Property

    Public Property PurgedBalanceDebit(JournalID As Short) As Double
        Get
            If osPurgedBalance < 0 Then
                PurgedBalanceDebit = 0.0#
            Else
                JournalID = LimitRange(0, 14, JournalID)
                PurgedBalanceDebit = GetAmount(pbIndex, osPurgedBalance + osDetailDebit + 3 * JournalID * osAmountSize)
            End If
        End Get
        Set(ByVal value As Double)
            If osPurgedBalance >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                PutAmount(pbIndex, osPurgedBalance + osDetailDebit + 3 * JournalID * osAmountSize, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the activity slot of the journal's triple, the same position that the detail block
    ''' calls Activity.
    ''' </summary>
    Public Property PurgedBalanceNet(JournalID As Short) As Double
        Get
            If osPurgedBalance >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                PurgedBalanceNet = GetAmount(pbIndex, osPurgedBalance + osDetailActivity + 3 * JournalID * osAmountSize)
            Else
                PurgedBalanceNet = 0.0#
            End If
        End Get
        Set(ByVal value As Double)
            If osPurgedBalance >= 0 Then
                JournalID = LimitRange(0, 14, JournalID)
                PutAmount(pbIndex, osPurgedBalance + osDetailActivity + 3 * JournalID * osAmountSize, value)
            End If
        End Set
    End Property

    Public Property ReceiptNum() As String
        Get
            ReceiptNum = GetString(pbIndex, osReceiptNum, 21)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osReceiptNum, value, 21)
        End Set
    End Property

    ''' <summary>
    ''' Revised amounts exist only in V2011 through V2013; other versions read 0.0 and ignore
    ''' writes.
    ''' </summary>
    Public Property Revised(Period As Short) As Double
        Get
            If osRevised >= 0 Then
                Period = LimitRange(0, 55, Period)
                Revised = GetAmount(pbIndex, osRevised + Period * osAmountSize)
            Else
                Revised = 0.0#
            End If
        End Get
        Set(ByVal value As Double)
            If osRevised >= 0 Then
                Period = LimitRange(0, 55, Period)
                PutAmount(pbIndex, osRevised + Period * osAmountSize, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' 12 bytes, though in every version NextRef starts 13 bytes later, for example at 1582 and
    ''' 1595.
    ''' </summary>
    Public Property TaxCode() As String
        Get
            TaxCode = GetString(pbIndex, osTaxCode, 12)
        End Get
        Set(ByVal value As String)
            PutString(pbIndex, osTaxCode, value, 12)
        End Set
    End Property

    ''' <summary>
    ''' Assigns every offset for the loaded version. The branches are tested from newest to oldest,
    ''' so the first threshold that ptVersion meets wins. Within each branch the offsets chain: one
    ''' field's start plus its size gives the next field's start, which is a quick check when adding
    ''' a layout.
    ''' </summary>
    Private Sub SetVersionData()
        If ptVersion >= 19.0 Then  ' V2019
            ' -------------------
            ' Field Offsets
            osAccountId = 0
            osAccountType = 16
            osAccountDescription = 18
            osInactive = 49
            osGUID = 50
            osIndex = 66
            oseCheckID = -1
            ' Detail block of 42 triples of 20-byte amounts: 70 + 42 * 60 = 2590, the TaxCode
            ' offset below.
            osDetail = 70
            osBudget = -1
            osTaxCode = 2590
            osNextRef = 2603
            osGL1099Index = 2624
            osReceiptNum = 2626
            osLastDepositTicket = 2647
            osNextEmailReceipt = 2656
            osRevised = -1
            osLastUpdateCounter = 2677
            osHasPurgedTrx = 2681
            ' HasPurgedTrx's 15 bytes end here: 2681 + 15 = 2696.
            osPurgedBalance = 2696
            ' -------------------
            ' Detail field offsets
            osDetailDebit = 0
            osDetailCredit = 20
            osDetailActivity = 40
            osAmountSize = 20
        ElseIf ptVersion >= 14.0 Then  ' V2014 thru 2018
            ' -------------------
            ' Field Offsets
            osAccountId = 0
            osAccountType = 16
            osAccountDescription = 18
            osInactive = 49
            osGUID = 50
            osIndex = 66
            oseCheckID = -1
            osDetail = 70
            osBudget = -1
            ' 70 + 42 * 36 = 1582, so TaxCode follows the detail block directly because these
            ' versions have no budget block.
            osTaxCode = 1582
            osNextRef = 1595
            osGL1099Index = 1616
            osReceiptNum = 1618
            osLastDepositTicket = 1639
            osNextEmailReceipt = 1648
            osRevised = -1
            osLastUpdateCounter = 1669
            ' The purged-transaction fields exist only from 16.0 on. The V2014 branch sets them to
            ' -1 so their properties return defaults.
            If ptVersion >= 16.0 Then  ' V2016 thru 2018
                osHasPurgedTrx = 1673
                osPurgedBalance = 1688
            Else  ' V2014
                osHasPurgedTrx = -1
                osPurgedBalance = -1
            End If
            ' -------------------
            ' Detail field offsets
            osDetailDebit = 0
            osDetailCredit = 12
            osDetailActivity = 24
            osAmountSize = 12
        ElseIf ptVersion >= 13.0 Then  ' V2013
            ' -------------------
            ' Field Offsets
            osAccountId = 0
            osAccountType = 16
            osAccountDescription = 18
            osInactive = 49
            osGUID = 50
            osIndex = 66
            oseCheckID = -1
            osDetail = 70
            ' Budget follows the 42 detail triples (70 + 42 * 36 = 1582). Its 56 amounts end at
            ' 1582 + 56 * 12 = 2254, the TaxCode offset.
            osBudget = 1582
            osTaxCode = 2254
            osNextRef = 2267
            osGL1099Index = 2288
            osReceiptNum = 2290
            osLastDepositTicket = 2311
            osNextEmailReceipt = 2992
            ' Revised follows LastDepositTicket (2311 + 9 = 2320). Its 56 amounts end at 2320 + 56
            ' * 12 = 2992, where NextEmailReceipt sits.
            osRevised = 2320
            osLastUpdateCounter = -1
            osHasPurgedTrx = -1
            osPurgedBalance = -1
            ' -------------------
            ' Detail field offsets
            osDetailDebit = 0
            osDetailCredit = 12
            osDetailActivity = 24
            osAmountSize = 12
        ElseIf ptVersion >= 11.0 Then  ' V2011 & V2012
            ' -------------------
            ' Field Offsets
            osAccountId = 0
            osAccountType = 16
            osAccountDescription = 18
            osInactive = 49
            osGUID = 50
            osIndex = 66
            oseCheckID = -1
            osDetail = 70
            ' 70 + 42 * 24 = 1078, and 1078 + 56 * 8 = 1526 gives the TaxCode offset.
            osBudget = 1078
            osTaxCode = 1526
            osNextRef = 1539
            osGL1099Index = 1560
            osReceiptNum = 1562
            osLastDepositTicket = 1583
            ' Revised starts at 1583 + 9 = 1592, and 1592 + 56 * 8 = 2040.
            osNextEmailReceipt = 2040
            osRevised = 1592
            osLastUpdateCounter = -1
            osHasPurgedTrx = -1
            osPurgedBalance = -1
            ' -------------------
            ' Detail field offsets
            osDetailDebit = 0
            osDetailCredit = 8
            osDetailActivity = 16
            osAmountSize = 8
        Else ' V2010 thru V2007
            ' -------------------
            ' Field Offsets
            osAccountId = 0
            osAccountType = 16
            osAccountDescription = 18
            ' Layouts before V11 put the detail block at 49 and Inactive after a 42-slot budget:
            ' 1057 + 42 * 8 = 1393.
            osInactive = 1393
            If ptVersion >= 10.0 Then ' V2010
                osGUID = 1466
            Else
                osGUID = -1
            End If
            osIndex = 1428
            oseCheckID = 1432
            ' 49 + 42 * 24 = 1057, the budget offset.
            osDetail = 49
            osBudget = 1057
            osTaxCode = 1394
            osNextRef = 1407
            ' GL1099Index, ReceiptNum and LastDepositTicket exist only from 9.0; earlier versions
            ' set -1.
            If ptVersion >= 9.0 Then  ' V2009 & V2010
                osGL1099Index = 1434
                osReceiptNum = 1436
                osLastDepositTicket = 1457
            Else ' V2007 & V2008
                osGL1099Index = -1
                osReceiptNum = -1
                osLastDepositTicket = -1
            End If
            ' These fields have offsets only in the V11 and later layouts.
            osNextEmailReceipt = -1
            osRevised = -1
            osLastUpdateCounter = -1
            osHasPurgedTrx = -1
            osPurgedBalance = -1
            ' -------------------
            ' Detail field offsets
            osDetailDebit = 0
            osDetailCredit = 8
            osDetailActivity = 16
            osAmountSize = 8
        End If
    End Sub

End Class
End Namespace
