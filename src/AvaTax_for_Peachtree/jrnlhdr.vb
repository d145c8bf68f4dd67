Option Strict Off
Option Explicit On

Namespace AvaTax_for_Peachtree
    ' Set up for Journals
    <ComClass("8359E134-5608-46c3-BCC9-54BE79442717", "9C2A68B0-FCEB-4311-93A0-66271DDF8930", "0096B3F6-22FA-470b-B03B-4CB105BE93CF")> Public Class JrnlHdr

        ''' <summary>
        ''' JrnlHdr is a COM-visible view over one journal header record. The three GUIDs are the
        ''' class, interface and event IDs that COM clients bind to. Every property reads or writes
        ''' the shared buffer chosen by pbIndex, at the offset set for the package version.
        ''' </summary>
        Public Function Initialize(ByVal pbNumber As Short) As Boolean
            ' The buffer number is stored before it is checked. After a negative argument, pbIndex
            ' therefore holds that negative value, while ptVersion and the offset fields keep
            ' whatever the previous call left. On a new instance those are all 0.
            pbIndex = pbNumber
            ' Zero is accepted and only values below zero are rejected. No upper bound is tested,
            ' so a number past the end of ThreadArray goes straight into the ThreadArray lookup
            ' below.
            If pbIndex < 0 Then
                ' Returning False skips SetVersionData, and no property checks for that. On a new
                ' instance every os field is still 0, so each property, the slot-based ones
                ' included, would address the start of the buffer.
                Initialize = False
                Exit Function
            End If
            ' The version has to be stored before SetVersionData runs, because every branch there
            ' tests ptVersion.
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            ' SetVersionData assigns the offsets for the layout of the stored version. Calling
            ' Initialize again with another buffer number moves this instance to that buffer and
            ' to that buffer's layout.
            SetVersionData()
            ' True only means the number was not negative and the offsets were chosen. No record
            ' bytes are read or checked here.
            Initialize = True
        End Function
        '
        ' Zeros the record buffer
        '
        Public Function ClearRecord() As Short
            ' The amounts are written through PutAmount after the raw clear. That way each amount
            ' field holds PutAmount's own form of zero, not just cleared bytes. The function
            ' always returns 0.
            ClearBuffer(pbIndex)
            ' Each of these calls uses the offset for the current layout. CCAmountAuthorized is
            ' NULL_OFFSET below 9, and that value goes to PutAmount unchanged.
            PutAmount(pbIndex, osPaidOnInvoice, 0)
            PutAmount(pbIndex, osDiscountAmount, 0)
            PutAmount(pbIndex, osAmountPaid, 0)
            PutAmount(pbIndex, osCCAmountAuthorized, 0)
            ' PayCount is a Short. The largest offset added in the loop is 19 * 20 = 380, well
            ' inside its range.
            Dim PayCount As Short

            ' There are twenty pay-level slots. They count from 0 here, while the PayLevel
            ' property counts from 1. From 19 on they span osPayLevel to osPayLevel + 400.
            For PayCount = 0 To 19
                ' The last slot always ends where the note begins. In the 10 layout that is 771 +
                ' 19 * 8 = 923, ending at 931, which is osNote. In the oldest layout it is 710 +
                ' 19 * 8 = 862, ending at 870, also osNote. The loop therefore covers the whole
                ' block and nothing past it.
                PutAmount(pbIndex, osPayLevel + PayCount * osAmountLength, 0)
            Next

            ' FldCount walks slots 0 to 3, so slot k in this loop is slot k + 1 for the DirDep
            ' properties.
            Dim FldCount As Short
            ' There are four direct-deposit slots. Only the percentage and amount in each slot get
            ' an explicit zero.
            For FldCount = 0 To 3
                ' In the 19 layout, slot 2's percentage is at 5855 + 1 * 94 + 50 = 5999 and its
                ' amount at 5855 + 94 + 70 = 6019. Below 11 the base is -10000, so the offsets
                ' passed are negative, such as -10000 + 50 = -9950. What happens to them is up to
                ' PutAmount.
                PutAmount(pbIndex, osDirDepDist + FldCount * osDDLength + osDDAmtPctToDistribute, 0)
                PutAmount(pbIndex, osDirDepDist + FldCount * osDDLength + osDDAmount, 0)
            Next FldCount

            ' The result carries no status. It is 0 whatever the helpers above did, so it cannot
            ' show whether the clear took effect.
            ClearRecord = 0
        End Function

        ''' <summary>
        ''' The result is 14 characters in UTC, taken from the current moment and moved back by one
        ''' day.
        ''' </summary>
        Function NewTimestamp() As String
            'Gets the current time in universal time, one day back, as a string for setting into PT
            Dim ClockTime As DateTime

            ' The clock is read once, so the UTC conversion and the one-day shift below both work
            ' on the same instant.
            ClockTime = System.DateTime.Now()
            ' ToUniversalTime treats the value from Now as local time.
            ClockTime = ClockTime.ToUniversalTime()

            ' AddDays(-1) subtracts 24 hours from the UTC value, so the date part can cross a
            ' month or year boundary.
            NewTimestamp = Format(ClockTime.AddDays(-1), "yyyyMMddHHmmss")

        End Function
        '
        ' The record structure
        '
        Public Property AccountDescription() As String
            Get
                ' This field is 22 bytes at 19 and later, running from 784 up to NumOrderLines at
                ' 806. It is absent below 13.
                AccountDescription = GetString(pbIndex, osAccountDescription, 22)
            End Get
            Set(ByVal Value As String)
                ' Below 13 the offset is NULL_OFFSET, and the same width of 22 is passed to
                ' PutString as in the getter.
                PutString(pbIndex, osAccountDescription, Value, 22)
            End Set
        End Property

        ''' <summary>
        ''' Address1 and Address2 are 31 bytes apart in every layout: 228/259 at 19, 224/255 at 18,
        ''' 222/253 at 13, 218/249 at 11, 248/279 at 10, 246/277 at 9 and 217/248 in the oldest.
        ''' </summary>
        Public Property Address1() As String
            Get
                ' This field is 31 bytes; from 19 on, 228 + 31 = 259, where Address2 begins.
                Address1 = GetString(pbIndex, osAddress1, 31)
            End Get
            Set(ByVal Value As String)
                ' The width here must stay equal to the getter's 31. Address2 begins exactly 31
                ' bytes later in every layout.
                PutString(pbIndex, osAddress1, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' Address2 ends where City begins: 259 + 31 = 290 at 19, 249 + 31 = 280 at 11 and 248 + 31
        ''' = 279 in the oldest layout.
        ''' </summary>
        Public Property Address2() As String
            Get
                Address2 = GetString(pbIndex, osAddress2, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osAddress2, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' In the 13 layout Amount spans 70 to 82, and in the 10 layout 71 to 79. In each case
        ''' Reference starts right after it, which matches osAmountLength for that version.
        ''' </summary>
        Public Property Amount() As Double
            Get
                ' The amount width follows osAmountLength. It is 20 bytes from 19 on, so Reference
                ' starts at 92.
                Amount = GetAmount(pbIndex, osAmount)
            End Get
            Set(ByVal Value As Double)
                PutAmount(pbIndex, osAmount, Value)
            End Set
        End Property

        ''' <summary>
        ''' AmountPaid follows PaidOnInvoice by one amount width in every layout. It is 796 to 808
        ''' at 18, 747 to 755 at 9 and 688 to 696 in the oldest layout.
        ''' </summary>
        Public Property AmountPaid() As Double
            Get
                AmountPaid = GetAmount(pbIndex, osAmountPaid)
            End Get
            Set(ByVal Value As Double)
                PutAmount(pbIndex, osAmountPaid, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 6195 at 18, 6177 in the 13 to 17 layouts and 5975 at 12. In each of these,
        ''' UPSShipmentRecNum starts 15 bytes later.
        ''' </summary>
        Public Property AppName() As String
            Get
                ' This field is 15 bytes, 6261 + 15 = 6276 from 19 on. It exists from 12.
                AppName = GetString(pbIndex, osAppName, 15)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osAppName, Value, 15)
            End Set
        End Property

        ''' <summary>
        ''' This one-byte flag goes through GetBooleanFromByte and PutBooleanToByte, so its byte
        ''' encoding is theirs. DropShip is different: it tests for exactly 1 itself.
        ''' </summary>
        Public Property BeginningBalance() As Boolean
            Get
                BeginningBalance = GetBooleanFromByte(pbIndex, osBeginningBalance)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osBeginningBalance, Value)

            End Set
        End Property

        ''' <summary>
        ''' The 6300 comes from the separate version-23 test at the top of SetVersionData, not from
        ''' the layout chain. Every version that reaches that test also falls into the 19 layout.
        ''' </summary>
        Public Property CC_VANReference() As String
            Get
                ' This exists from 23 only. It is the last field, 17 bytes at 6300.
                CC_VANReference = GetString(pbIndex, osCC_VANReference, 17)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCC_VANReference, Value, 17)
            End Set
        End Property

        ''' <summary>
        ''' The card address block keeps the main address widths. At 19 the gaps from CCName through
        ''' CCState are 40, 31, 31, 21 and 3 bytes: 3263, 3303, 3334, 3365, 3386 and 3389.
        ''' </summary>
        Public Property CCAddress1() As String
            Get
                CCAddress1 = GetString(pbIndex, osCCAddress1, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCAddress1, Value, 31)
            End Set
        End Property

        Public Property CCAddress2() As String
            Get
                CCAddress2 = GetString(pbIndex, osCCAddress2, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCAddress2, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' This is an amount, so its width follows osAmountLength. It spans 3423 to 3435 at 18,
        ''' 3242 to 3250 at 11 and 3270 to 3278 at 9, each time ending where InternalNote begins.
        ''' </summary>
        Public Property CCAmountAuthorized() As Double
            Get
                ' This field is absent below 9.
                CCAmountAuthorized = GetAmount(pbIndex, osCCAmountAuthorized)
            End Get
            Set(ByVal Value As Double)
                PutAmount(pbIndex, osCCAmountAuthorized, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field is 7 bytes in every layout that has it: 3281/3288 at 18, 3263/3270 at 13,
        ''' 3100/3107 at 11, 3130/3137 at 10 and 3071/3078 in the 8.02 layout.
        ''' </summary>
        Public Property CCAuthorization() As String
            Get
                ' This field is 7 bytes, 3469 up to CCAuthStatus at 3476.
                CCAuthorization = GetString(pbIndex, osCCAuthorization, 7)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCAuthorization, Value, 7)
            End Set
        End Property

        ''' <summary>
        ''' The value is read as a signed Int16. CCComment starts two bytes later in every layout
        ''' that has a card block, for example 3288 to 3290 at 18 and 3078 to 3080 at 8.02.
        ''' </summary>
        Public Property CCAuthStatus() As Short
            Get
                ' This is an Int16, 3476 to 3478.
                CCAuthStatus = GetInt16(pbIndex, osCCAuthStatus)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osCCAuthStatus, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field is 21 bytes and ends at CCState: 3365 to 3386 at 19 and 3177 to 3198 at 18.
        ''' </summary>
        Public Property CCCity() As String
            Get
                CCCity = GetString(pbIndex, osCCCity, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCCity, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' ReceiptDate follows 129 bytes later in each layout with a card block: 3290 + 129 = 3419
        ''' at 18, 3109 + 129 = 3238 at 11 and 3080 + 129 = 3209 at 8.02.
        ''' </summary>
        Public Property CCComment() As String
            Get
                ' This field is 129 bytes: 3478 + 129 = 3607, where ReceiptDate begins.
                CCComment = GetString(pbIndex, osCCComment, 129)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCComment, Value, 129)
            End Set
        End Property

        ''' <summary>
        ''' The field is 16 bytes, and what follows depends on the version. CcStoredAcctRef begins
        ''' at 3402 + 16 = 3418 at 19 and at 3214 + 16 = 3230 at 18. In the 13 layout
        ''' CCEncryptedCard begins at 3212 + 16 = 3228.
        ''' </summary>
        Public Property CCCountry() As String
            Get
                CCCountry = GetString(pbIndex, osCCCountry, 16)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCCountry, Value, 16)
            End Set
        End Property

        Public Property CCEncryptedCard() As String
            Get
                ' This always returns an empty string, and the setter discards its value. That
                ' holds in every layout, even where osCCEncryptedCard has an offset.
                CCEncryptedCard = CStr("")


            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' The field is at 3277 at 18 and at 3259 at 13. The 18-byte difference is JournalEx's 2
        ''' bytes plus 16 bytes, because CcStoredAcctRef and the masked number take 47 bytes where
        ''' the encrypted card took 31.
        ''' </summary>
        Public Property CCExpirationDate() As Date
            Get
                ' Dates take 4 bytes through GetBTDate, here 3465 to 3469.
                CCExpirationDate = GetBTDate(pbIndex, osCCExpirationDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osCCExpirationDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the same 40-byte width as Name and ShipToName. In the 8.02 layout it spans 2879
        ''' to 2919.
        ''' </summary>
        Public Property CCName() As String
            Get
                CCName = GetString(pbIndex, osCCName, 40)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCName, Value, 40)
            End Set
        End Property

        ''' <summary>
        ''' This is a signed Int32. It gets an offset only from the version-23 test at the top of
        ''' SetVersionData and is NULL_OFFSET for every earlier version.
        ''' </summary>
        Public Property CCRelatedTrx() As Integer
            Get
                ' This exists from 23 only: four bytes at 6296.
                CCRelatedTrx = GetInt32(pbIndex, osCCRelatedTrx)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osCCRelatedTrx, Value)
            End Set
        End Property

        Public Property CCState() As String
            Get
                CCState = GetString(pbIndex, osCCState, 3)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCState, Value, 3)
            End Set
        End Property

        ''' <summary>
        ''' At 18 the field spans 3230 to 3246, straight after CCCountry. In every layout below 18
        ''' it is NULL_OFFSET.
        ''' </summary>
        Public Property CcStoredAcctRef() As String
            Get
                ' This field is 16 bytes from 3418 to 3434. It exists only from 18 on.
                CcStoredAcctRef = GetString(pbIndex, osCcStoredAcctRef, 16)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCcStoredAcctRef, Value, 16)
            End Set
        End Property

        Public Property CCZipcode() As String
            Get
                CCZipcode = GetString(pbIndex, osCCZipcode, 16)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCCZipcode, Value, 16)
            End Set
        End Property

        ''' <summary>
        ''' The field is 21 bytes and ends at State: 290 to 311 at 19, 286 to 307 at 18 and 280 to
        ''' 301 at 11.
        ''' </summary>
        Public Property City() As String
            Get
                City = GetString(pbIndex, osCity, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCity, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' This single byte is followed by ElectronicPayment from 13 on, as at 767/768 at 19. Below
        ''' 13 NumOrderLines follows instead, as at 716/717 at 11.
        ''' </summary>
        Public Property CloseOrder() As Boolean
            Get
                CloseOrder = GetBooleanFromByte(pbIndex, osCloseOrder)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osCloseOrder, Value)
            End Set
        End Property

        ''' <summary>
        ''' PaymentMethod starts right after this field in every layout: 327 + 16 = 343 at 19, 347 +
        ''' 16 = 363 at 10, 317 + 16 = 333 at 11 and 316 + 16 = 332 in the oldest.
        ''' </summary>
        Public Property Country() As String
            Get
                Country = GetString(pbIndex, osCountry, 16)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCountry, Value, 16)
            End Set
        End Property

        ''' <summary>
        ''' At 18 the field spans 3246 to 3277, where CCExpirationDate begins. Below 18 it is
        ''' NULL_OFFSET.
        ''' </summary>
        Public Property CreditCardMaskedNbr() As String
            Get
                ' This field is 31 bytes from 3434 to 3465. It exists only from 18 on.
                CreditCardMaskedNbr = GetString(pbIndex, osCreditCardMaskedNbr, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCreditCardMaskedNbr, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' The field is 21 bytes after the one-byte WaitingOnBill, and PaymentDate follows it: 742
        ''' + 21 = 763 at 19 and 691 + 21 = 712 at 11.
        ''' </summary>
        Public Property CustomerInvoiceNo() As String
            Get
                CustomerInvoiceNo = GetString(pbIndex, osCustomerInvoiceNo, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCustomerInvoiceNo, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 6240 at 19, 6174 at 18, 6156 at 13 to 17 and 5954 at 12. AppName begins 21
        ''' bytes later in each, for example 6174 + 21 = 6195.
        ''' </summary>
        Public Property CustomerSONo() As String
            Get
                ' This field is 21 bytes and exists from 12.
                CustomerSONo = GetString(pbIndex, osCustomerSONo, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osCustomerSONo, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' Where this date exists it takes four bytes before SalesTaxCode: 109 to 113 at 18 and 103
        ''' to 107 at 11. The 19 layout has no such gap, so its SalesTaxCode follows
        ''' BeginningBalance directly at 117.
        ''' </summary>
        Public Property DateCleared() As Date
            Get
                ' This field has an offset below 19 and is NULL_OFFSET from 19 on.
                DateCleared = GetBTDate(pbIndex, osDateCleared)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osDateCleared, Value)
            End Set
        End Property

        ' DATE_DUE PJ320 functionality
        Public Property DateDue() As Date
            Get
                ' This date is 4 bytes, 391 up to DiscountDate at 395.
                DateDue = GetBTDate(pbIndex, osDateDue)
            End Get
            Set(ByVal Value As Date)
                ' DateDue and DiscountDate are adjacent 4-byte dates in every layout: 387/391 at
                ' 18, 381/385 at 11, 411/415 at 10 and 380/384 in the oldest.
                PutBTDate(pbIndex, osDateDue, Value)
            End Set
        End Property

        ''' <summary>
        ''' These are four bytes, present from 13 on: 769 at 19, 757 at 18 and 755 at 13.
        ''' ElectronicID follows directly in each layout.
        ''' </summary>
        Public Property DateSent() As Date
            Get
                DateSent = GetBTDate(pbIndex, osDateSent)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osDateSent, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow the 9-byte DepositTicketID: 180 at 19, 167 + 9 = 176 at 18 and
        ''' 177 + 9 = 186 in the 9 layout.
        ''' </summary>
        Public Property DepositDate() As Date
            Get
                ' This field is absent below 9.
                DepositDate = GetBTDate(pbIndex, osDepositDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osDepositDate, Value)
            End Set
        End Property

        Public Property DepositTicketID() As String
            Get
                ' This field is 9 bytes, 171 to 180.
                DepositTicketID = GetString(pbIndex, osDepositTicketID, 9)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osDepositTicketID, Value, 9)
            End Set
        End Property

        ''' <summary>
        ''' Description begins right after the four-byte NRecord in every layout: 37 + 4 = 41 from
        ''' 18, 35 + 4 = 39 in 11 to 17, 36 + 4 = 40 at 10 and 34 + 4 = 38 below 10.
        ''' </summary>
        Public Property Description() As String
            Get
                ' This field is 31 bytes, 41 up to Amount at 72.
                Description = GetString(pbIndex, osDescription, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osDescription, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' In the 19 layout slot 2 starts at 5855 + 94 = 5949, so its account number spans 5955 to
        ''' 5973. The upper bound here is the literal 4, which equals the four slots ClearRecord
        ''' walks.
        ''' </summary>
        Public Property DirDepAccountNumber(ByVal Index As Short) As String
            Get
                Dim ndx As Short
                ' Slot numbers count from 1 and pass through LimitRange first. Slot 1 starts at
                ' osDirDepDist itself. The account number is 18 bytes, from 6 to 24 in the slot.
                ndx = LimitRange(1, 4, Index)
                ' Below 11 the base is -10000, so slot 1 yields -10000 + 6 = -9994. That offset
                ' goes to GetString unchanged.
                DirDepAccountNumber = GetString(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAccountNumber, 18)
            End Get
            Set(ByVal Value As String)
                Dim ndx As Short
                ndx = LimitRange(1, 4, Index)
                PutString(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAccountNumber, Value, 18)
            End Set
        End Property

        ''' <summary>
        ''' For slot 3 at 18, the offset is 5853 + 2 * 78 + 74 = 6083. Its four bytes end at 6087,
        ''' exactly where slot 4 begins (5853 + 3 * 78).
        ''' </summary>
        Public Property DirDepAllocationMethod(ByVal Index As Short) As Integer
            Get
                Dim ndx As Short
                ' The allocation method is an Int32 at osDDAllocationMethod in the slot.
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                DirDepAllocationMethod = GetInt32(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAllocationMethod)
            End Get
            Set(ByVal Value As Integer)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutInt32(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAllocationMethod, Value)
            End Set
        End Property

        ''' <summary>
        ''' For slot 4 at 19, the offset is 5855 + 3 * 94 + 70 = 6207. Its 20 bytes plus the 4-byte
        ''' allocation method end at 6231, where LastUpdateCounter begins.
        ''' </summary>
        Public Property DirDepAmount(ByVal Index As Short) As Double
            Get
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                ' The amount sits at osDDAmount in the slot and is read through GetAmount.
                DirDepAmount = GetAmount(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAmount)
            End Get
            Set(ByVal Value As Double)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutAmount(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAmount, Value)
            End Set
        End Property

        ''' <summary>
        ''' The width of this field follows osAmountLength. That is why osDDAmount sits at 50 + 20 =
        ''' 70 from 19, at 50 + 12 = 62 in 13 to 18 and at 50 + 8 = 58 below 13.
        ''' </summary>
        Public Property DirDepAmtPctToDistribute(ByVal Index As Short) As Double
            Get
                Dim ndx As Short
                ' The percentage to distribute is stored as an amount at 50 in the slot.
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                DirDepAmtPctToDistribute = GetAmount(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAmtPctToDistribute)
            End Get
            Set(ByVal Value As Double)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutAmount(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDAmtPctToDistribute, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 5827 at 19, 5825 at 18, 5807 at 13 and 5637 at 11, each four bytes after
        ''' DirectDepositCheck. Below 11 it is NULL_OFFSET.
        ''' </summary>
        Public Property DirDepCmpnyAcctNumb() As String
            Get
                ' This field is 18 bytes, 5827 to 5845. It exists from 11.
                DirDepCmpnyAcctNumb = GetString(pbIndex, osDirDepCmpnyAcctNumb, 18)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osDirDepCmpnyAcctNumb, Value, 18)
            End Set
        End Property

        ''' <summary>
        ''' At 11 the field spans 5655 to 5665 and likewise ends at the first direct-deposit slot.
        ''' </summary>
        Public Property DirDepCmpnyRtngNumb() As String
            Get
                ' This field is 10 bytes, 5845 up to the first slot at 5855.
                DirDepCmpnyRtngNumb = GetString(pbIndex, osDirDepCmpnyRtngNumb, 10)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osDirDepCmpnyRtngNumb, Value, 10)
            End Set
        End Property

        ''' <summary>
        ''' For slot 2 in the 11 layout, the offset is 5665 + 70 + 34 = 5769. The GUID covers 5769
        ''' to 5785, and the percentage for that slot starts at 5785.
        ''' </summary>
        Public Property DirDepGUID(ByVal Index As Short) As String
            Get
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                ' The GUID takes 16 bytes at 34 in the slot and is passed as text through GetGUID
                ' and PutGuid.
                DirDepGUID = GetGUID(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDDrctDpstGUID)
            End Get
            Set(ByVal Value As String)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutGuid(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDDrctDpstGUID, Value)
            End Set
        End Property

        ''' <summary>
        ''' The flag is the first four bytes of the slot, so slot 1 reads osDirDepDist itself: 5855
        ''' at 19 and 5665 at 11.
        ''' </summary>
        Public Property DirDepIsLocked(ByVal Index As Short) As Boolean
            Get
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                ' Any nonzero Int32 counts as locked, which covers both the 1 and -1 forms written
                ' below.
                If GetInt32(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDIsDDDistLocked) = 0 Then
                    DirDepIsLocked = False
                Else
                    DirDepIsLocked = True
                End If
            End Get
            Set(ByVal Value As Boolean)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                Dim IsLocked As Integer

                ' A version of exactly 14 already takes the -1 branch, because the test below is
                ' strictly less than 14.
                If Value Then
                    ' Versions below 14 store true as 1 and later ones store -1. The getter
                    ' accepts any nonzero value, so both forms read back as True.
                    If ptVersion < 14 Then
                        IsLocked = 1
                    Else
                        IsLocked = -1
                    End If
                Else
                    ' False is stored as 0 in every version.
                    IsLocked = 0
                End If
                PutInt32(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDIsDDDistLocked, IsLocked)
            End Set
        End Property

        ''' <summary>
        ''' For slot 4 at 11, the offset is 5665 + 3 * 70 + 24 = 5899. The ten bytes run to 5909,
        ''' where that slot's GUID begins.
        ''' </summary>
        Public Property DirDepRoutingNumber(ByVal Index As Short) As String
            Get
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                ' The routing number is 10 bytes, from 24 to 34 in the slot.
                DirDepRoutingNumber = GetString(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDRoutingNumber, 10)
            End Get
            Set(ByVal Value As String)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutString(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDRoutingNumber, Value, 10)
            End Set
        End Property

        ''' <summary>
        ''' For slot 3 at 19, the offset is 5855 + 2 * 94 + 4 = 6047. These two bytes end where that
        ''' slot's account number starts, at 6049.
        ''' </summary>
        Public Property DirDepTransactionCode(ByVal Index As Short) As Short
            Get
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                ' The transaction code is an Int16 at 4 in the slot.
                DirDepTransactionCode = GetInt16(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDTransactionCode)
            End Get
            Set(ByVal Value As Short)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_DIRECT_DEPOSITS, Index)
                PutInt16(pbIndex, osDirDepDist + (ndx - 1) * osDDLength + osDDTransactionCode, Value)
            End Set
        End Property

        ''' <summary>
        ''' This flag is four bytes directly before the company account number: 5823 at 19 and 5633
        ''' at 11. Below 11 it is NULL_OFFSET.
        ''' </summary>
        Public Property DirectDepositCheck() As Boolean
            Get
                ' Any nonzero value reads as True, matching the 1 or -1 that the setter writes
                ' depending on version.
                If GetInt32(pbIndex, osDirectDepositCheck) = 0 Then
                    DirectDepositCheck = False
                Else
                    DirectDepositCheck = True
                End If
            End Get
            Set(ByVal Value As Boolean)
                Dim IsLocked As Integer

                If Value Then
                    ' This uses the same version rule for true as DirDepIsLocked: 1 below 14, -1
                    ' from 14 on.
                    If ptVersion < 14 Then
                        IsLocked = 1
                    Else
                        IsLocked = -1
                    End If
                Else
                    IsLocked = 0
                End If
                ' A full Int32 is written even though the getter only tells zero from nonzero.
                PutInt32(pbIndex, osDirectDepositCheck, IsLocked)
            End Set
        End Property

        ''' <summary>
        ''' The width of this amount decides where Terms begins: 399 + 20 = 419 at 19, 395 + 12 =
        ''' 407 at 18 and 389 + 8 = 397 at 11.
        ''' </summary>
        Public Property DiscountAmount() As Double
            Get
                DiscountAmount = GetAmount(pbIndex, osDiscountAmount)
            End Get
            Set(ByVal Value As Double)
                PutAmount(pbIndex, osDiscountAmount, Value)
            End Set
        End Property

        ''' <summary>
        ''' These are four bytes directly before DiscountAmount in every layout, for example 391 to
        ''' 395 at 18 and 395 to 399 at 19.
        ''' </summary>
        Public Property DiscountDate() As Date
            Get
                DiscountDate = GetBTDate(pbIndex, osDiscountDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osDiscountDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' This flag uses GetByte and PutByte directly rather than the boolean helpers. It sits
        ''' right after NotePrintsAfterItems: 464 at 19, 452 at 18 and 441 in the oldest layout.
        ''' </summary>
        Public Property DropShip() As Boolean
            Get
                ' Only a byte value of exactly 1 reads as True; any other value reads as False.
                If GetByte(pbIndex, osDropShip) = 1 Then
                    DropShip = True
                Else
                    DropShip = False
                End If
            End Get
            Set(ByVal Value As Boolean)
                ' The setter writes only 1 or 0, so a value set through this property always reads
                ' back the same.
                If Value = True Then
                    PutByte(pbIndex, osDropShip, 1)
                Else
                    PutByte(pbIndex, osDropShip, 0)
                End If
            End Set
        End Property

        ''' <summary>
        ''' These are four bytes after ECommerceSale where present: 5602 at 18 and 5584 at 13.
        ''' TC_DLState follows at 5606 and 5588.
        ''' </summary>
        Public Property ECApprovalType() As Integer
            Get
                ' This field is present only in the 13 to 18 layouts.
                ECApprovalType = GetInt32(pbIndex, osECApprovalType)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osECApprovalType, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 5794 at 19, 5598 at 18 and 5580 at 13, each one byte after
        ''' PrintBeforeInvoiceReference. Below 13 it is NULL_OFFSET.
        ''' </summary>
        Public Property ECommerceSale() As Integer
            Get
                ' This is an Int32 present from 13 on.
                ECommerceSale = GetInt32(pbIndex, osECommerceSale)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osECommerceSale, Value)
            End Set
        End Property

        ''' <summary>
        ''' AccountDescription follows 11 bytes later in every layout that has both: 761 + 11 = 772
        ''' at 18 and 759 + 11 = 770 at 13.
        ''' </summary>
        Public Property ElectronicID() As String
            Get
                ' This field is 11 bytes, 773 to 784. It exists from 13.
                ElectronicID = GetString(pbIndex, osElectronicID, 11)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osElectronicID, Value, 11)
            End Set
        End Property

        ''' <summary>
        ''' This single byte sits between CloseOrder and DateSent: 768 at 19, 756 at 18 and 754 at
        ''' 13. It is NULL_OFFSET below 13.
        ''' </summary>
        Public Property ElectronicPayment() As Boolean
            Get
                ElectronicPayment = GetBooleanFromByte(pbIndex, osElectronicPayment)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osElectronicPayment, Value)
            End Set
        End Property

        ''' <summary>
        ''' This byte comes right after the four-byte LastUpdateCounter: 6235 at 19, 6169 at 18,
        ''' 6151 at 13 and 5949 at 11. SuperRecordNumber follows at the next byte wherever it
        ''' exists.
        ''' </summary>
        Public Property FromRegister() As Byte
            Get
                ' This is a single byte, present from 11.
                FromRegister = GetByte(pbIndex, osFromRegister)
            End Get
            Set(ByVal Value As Byte)
                PutByte(pbIndex, osFromRegister, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow the 40-byte Terms: 419 + 40 = 459 at 19 and 397 + 40 = 437 at
        ''' 11.
        ''' </summary>
        Public Property GoodThruDate() As Date
            Get
                GoodThruDate = GetBTDate(pbIndex, osGoodThruDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osGoodThruDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' GetGUID and PutGuid carry this value as text, the same pair the direct-deposit GUIDs
        ''' use. In the 11 to 17 layouts it is at 19 and ends where NRecord starts, at 35.
        ''' </summary>
        Public Property GUID() As String
            Get
                ' This is 16 bytes at 21 from 19 on. It is absent below 10 and sits at 5642 in the
                ' 10 layout.
                GUID = GetGUID(pbIndex, osGUID)
            End Get
            Set(ByVal Value As String)
                PutGuid(pbIndex, osGUID, Value)
            End Set
        End Property

        ''' <summary>
        ''' This byte follows the four-byte SalesRepIndex from 11 on, as at 132 + 4 = 136 at 19.
        ''' Where SalesRepIndex is absent, it sits at 144 in the 10 layout and 142 below 10.
        ''' </summary>
        Public Property HasPartner() As Boolean
            Get
                HasPartner = GetBooleanFromByte(pbIndex, osHasPartner)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osHasPartner, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 11 in the 10 to 17 layouts and 13 below 10.
        ''' </summary>
        Public Property IDNumber() As Integer
            Get
                ' This reads osIDIndex, four bytes from 13 to 17 in the 18 and later layouts.
                IDNumber = GetInt32(pbIndex, osIDIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osIDIndex, Value)
            End Set
        End Property

        ''' <summary>
        ''' StatementNote begins 2001 bytes later wherever it exists: 3435 + 2001 = 5436 at 18 and
        ''' 3250 + 2001 = 5251 at 11. In the 9 layout the note ends at 3278 + 2001 = 5279.
        ''' </summary>
        Public Property InternalNote() As String
            Get
                ' This field is 2001 bytes, 3631 to 5632. It is absent below 9.
                InternalNote = GetString(pbIndex, osInternalNote, 2001)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osInternalNote, Value, 2001)
            End Set
        End Property

        ''' <summary>
        ''' The 6291 comes from the version-20 test above the layout chain. It is where the 19
        ''' layout's eight-byte timestamp ends: 6283 + 8.
        ''' </summary>
        Public Property IsManualPayrollCheck() As Boolean
            Get
                ' This is one byte and exists from 20.
                IsManualPayrollCheck = GetBooleanFromByte(pbIndex, osIsManualPayrollCheck)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osIsManualPayrollCheck, Value)
            End Set
        End Property

        ''' <summary>
        ''' The byte is at 12 from 18, at 10 in 10 to 17 and at 8 below 10. A stored zero byte comes
        ''' back as a one-character string holding the NUL character, not as an empty string.
        ''' </summary>
        Public Property JournalCode() As String
            Get
                ' JournalCode is one byte, returned as a one-character string.
                JournalCode = Chr(GetByte(pbIndex, osJournalCode)).ToString
            End Get
            Set(ByVal Value As String)
                ' Only the first character's code is stored. Asc raises ArgumentException on an
                ' empty string.
                PutByte(pbIndex, osJournalCode, Asc(Value))
            End Set
        End Property

        ''' <summary>
        ''' Only the 18 and later layouts have these two bytes. They move everything from
        ''' JournalCode to Amount two bytes later, for example GUID at 21 instead of 19.
        ''' </summary>
        Public Property JournalEx() As Short
            Get
                ' This is an Int16 at 10 and exists from 18.
                JournalEx = GetInt16(pbIndex, osJournalEx)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osJournalEx, Value)
            End Set
        End Property

        ''' <summary>
        ''' Below 10 this Int16 is at 5, and Subindex2 follows at 7.
        ''' </summary>
        Public Property JournalID() As Short
            Get
                ' This is an Int16, 7 to 9, in every layout from 10 on.
                JournalID = GetInt16(pbIndex, osJournalID)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osJournalID, Value)
            End Set
        End Property

        ''' <summary>
        ''' The record buffer is never read here, so this works even if Initialize was not called or
        ''' returned False.
        ''' </summary>
        Public ReadOnly Property JournalLongName(ByVal JournalID As Short) As String
            Get
                ' This looks up the argument, not the record; inside this getter the parameter
                ' hides the JournalID property. IDs 0 to 12 have names, with 9 as a placeholder,
                ' and anything else gives an empty string.
                Select Case JournalID
                    Case 0
                        JournalLongName = "General Journal"
                    Case 1
                        JournalLongName = "Cash Receipts Journal"
                    Case 2
                        JournalLongName = "Cash Disbursements Journal"
                    Case 3
                        JournalLongName = "Sales Journal"
                    Case 4
                        JournalLongName = "Purchase Journal"
                    Case 5
                        JournalLongName = "Payroll Journal"
                    Case 6
                        JournalLongName = "Cost of Goods"
                    Case 7
                        JournalLongName = "Inventory Adjustment Journal"
                    Case 8
                        JournalLongName = "Assembly Adjustment Journal"
                    Case 9
                        JournalLongName = "<not used>"
                    Case 10
                        JournalLongName = "Purchase Order Journal"
                    Case 11
                        JournalLongName = "Sales Order Journal"
                    Case 12
                        JournalLongName = "Quote Journal"
                    Case Else
                        JournalLongName = String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Like JournalLongName, this never touches pbIndex or any offset field.
        ''' </summary>
        Public ReadOnly Property JournalShortName(ByVal JournalID As Short) As String
            Get
                ' This uses the same IDs as JournalLongName, so the two tables must stay in step.
                Select Case JournalID
                    Case 0
                        JournalShortName = "GENJ"
                    Case 1
                        JournalShortName = "CRJ"
                    Case 2
                        JournalShortName = "CDJ"
                    Case 3
                        JournalShortName = "SJ"
                    Case 4
                        JournalShortName = "PJ"
                    Case 5
                        JournalShortName = "PRJ"
                    Case 6
                        JournalShortName = "COGS"
                    Case 7
                        JournalShortName = "INAJ"
                    Case 8
                        JournalShortName = "ASBY"
                    Case 9
                        JournalShortName = "UNJ"
                    Case 10
                        JournalShortName = "POJ"
                    Case 11
                        JournalShortName = "SOJ"
                    Case 12
                        JournalShortName = "QJ"
                    Case Else
                        JournalShortName = String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' These are four bytes right after TrxVoidedBy in every layout: 3259 at 19, 2906 at 11 and
        ''' 2875 in the oldest, where CCName follows from 8.02.
        ''' </summary>
        Public Property JrnlTypeEx() As Integer
            Get
                JrnlTypeEx = GetInt32(pbIndex, osJrnlTypeEx)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osJrnlTypeEx, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field begins where the last direct-deposit slot ends: 5855 + 4 * 94 = 6231 at 19 and
        ''' 5665 + 4 * 70 = 5945 at 11.
        ''' </summary>
        Public Property LastUpdateCounter() As Integer
            Get
                ' This is four bytes and exists from 11.
                LastUpdateCounter = GetInt32(pbIndex, osLastUpdateCounter)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osLastUpdateCounter, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes lie between DepositDate and Name from 11 on: 184 at 19 and 170 + 4 =
        ''' 174 at 11, with Name at 178.
        ''' </summary>
        Public Property MainAccountIndex() As Integer
            Get
                ' This field is absent below 11.
                MainAccountIndex = GetInt32(pbIndex, osMainAccountIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osMainAccountIndex, Value)
            End Set
        End Property

        ''' <summary>
        ''' Memo follows the one-byte Reversed and precedes DepositTicketID in every layout: 136 +
        ''' 31 = 167 at 18 and 146 + 31 = 177 below 10.
        ''' </summary>
        Public Property Memo() As String
            Get
                ' This field is 31 bytes, 140 to 171.
                Memo = GetString(pbIndex, osMemo, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osMemo, Value, 31)
            End Set
        End Property

        ''' <summary>
        ''' This field is 21 bytes after ShipDate, followed by the two four-byte memorized indexes:
        ''' 691, 712 and 716 at 19. Below 13 all three are NULL_OFFSET, and OrderNumber moves up to
        ''' directly after ShipDate (665 + 4 = 669 at 11).
        ''' </summary>
        Public Property MemorizedID() As String
            Get
                ' This field is 21 bytes and exists from 13.
                MemorizedID = GetString(pbIndex, osMemorizedID, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osMemorizedID, Value, 21)
            End Set
        End Property

        Public Property MemorizedRemitToIdx() As Integer
            Get
                MemorizedRemitToIdx = GetInt32(pbIndex, osMemorizedRemitToIdx)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osMemorizedRemitToIdx, Value)
            End Set
        End Property

        ''' <summary>
        ''' In the record this index comes before MemorizedRemitToIdx: 712 and 716 at 19, and 698
        ''' and 702 at 13.
        ''' </summary>
        Public Property MemorizedShipToIdx() As Integer
            Get
                MemorizedShipToIdx = GetInt32(pbIndex, osMemorizedShipToIdx)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osMemorizedShipToIdx, Value)
            End Set
        End Property

        Public Property Name() As String
            Get
                ' This field is 40 bytes, 188 up to Address1 at 228.
                Name = GetString(pbIndex, osName, 40)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osName, Value, 40)
            End Set
        End Property

        ''' <summary>
        ''' The start always equals osPayLevel plus twenty amount widths: 741 + 20 * 8 = 901 at 11
        ''' and 769 + 160 = 929 at 9. TrxVoidedBy starts 2001 bytes later, for example 901 + 2001 =
        ''' 2902.
        ''' </summary>
        Public Property Note() As String
            Get
                ' This field is 2001 bytes, 1254 to 3255, directly after the pay-level block.
                Note = GetString(pbIndex, osNote, 2001)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osNote, Value, 2001)
            End Set
        End Property

        ''' <summary>
        ''' This byte comes right after the four-byte GoodThruDate: 463 at 19 and 441 at 11.
        ''' </summary>
        Public Property NotePrintsAfterItems() As Boolean
            Get
                NotePrintsAfterItems = GetBooleanFromByte(pbIndex, osNotePrintsAfterItems)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osNotePrintsAfterItems, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field is at 35 in the 11 to 17 layouts, at 36 in the 10 layout and at 34 below 10.
        ''' </summary>
        Public Property NRecord() As Integer
            Get
                ' This is four bytes, 37 to 41.
                NRecord = GetInt32(pbIndex, osNRecord)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osNRecord, Value)
            End Set
        End Property

        ''' <summary>
        ''' Several of these sizes line up with the end of a layout's last mapped field. 5279 is
        ''' where the 9 layout's InternalNote ends (3278 + 2001). 5954 is where the 11.5
        ''' SuperRecordNumber ends (5950 + 4). 5994 is where the 12 UPSShipmentRecNum ends (5990 +
        ''' 4). 6197 is where ProposalAccepted ends in the 13 layout (6196 + 1).
        ''' </summary>
        Public ReadOnly Property NRecordBytes() As Long
            Get
                ' This is the record size for the version, independent of the buffer contents. The
                ' 11 layout is shorter than 10 (5954 against 5975), and every version from 13 up
                ' reports 6197.
                If (ptVersion < 9) Then
                    NRecordBytes = 3211
                ElseIf (ptVersion < 10) Then
                    NRecordBytes = 5279
                ElseIf (ptVersion < 11) Then
                    NRecordBytes = 5975
                ElseIf (ptVersion < 12) Then
                    NRecordBytes = 5954
                ElseIf (ptVersion < 13) Then
                    NRecordBytes = 5994
                Else
                    NRecordBytes = 6197
                End If
            End Get
        End Property

        ''' <summary>
        ''' These two bytes sit directly before PaidOnInvoice in every layout: 794/796 at 18,
        ''' 717/719 at 11 and 686/688 in the oldest.
        ''' </summary>
        Public Property NumOrderLines() As Short
            Get
                ' This is an Int16, 806 to 808, just before the first amount block.
                NumOrderLines = GetInt16(pbIndex, osNumOrderLines)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osNumOrderLines, Value)
            End Set
        End Property

        ''' <summary>
        ''' WaitingOnBill follows 21 bytes later: 708 + 21 = 729 at 18 and 638 + 21 = 659 in the
        ''' oldest layout.
        ''' </summary>
        Public Property OrderNumber() As String
            Get
                ' This field is 21 bytes, 720 to 741.
                OrderNumber = GetString(pbIndex, osOrderNumber, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osOrderNumber, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' This field starts two bytes after OtherReceipt in every layout (364/366 at 19, 353/355
        ''' in the oldest). PurchaseOrderNumber follows four bytes later: 370 and 359.
        ''' </summary>
        Public Property OtherIndex() As Integer
            Get
                OtherIndex = GetInt32(pbIndex, osOtherIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osOtherIndex, Value)
            End Set
        End Property

        ''' <summary>
        ''' This flag follows the 21-byte PaymentMethod: 343 + 21 = 364 at 19 and 333 + 21 = 354 at
        ''' 11.
        ''' </summary>
        Public Property OtherReceipt() As Boolean
            Get
                OtherReceipt = GetBooleanFromByte(pbIndex, osOtherReceipt)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osOtherReceipt, Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the first of the two amounts after NumOrderLines: 808 at 19, 796 at 18, 794 at
        ''' 13 and 719 at 11.
        ''' </summary>
        Public Property PaidOnInvoice() As Double
            Get
                PaidOnInvoice = GetAmount(pbIndex, osPaidOnInvoice)
            End Get
            Set(ByVal Value As Double)
                PutAmount(pbIndex, osPaidOnInvoice, Value)
            End Set
        End Property

        ''' <summary>
        ''' Below 13 the stride is 8. PayLevel(20) in the 11 layout is 741 + 19 * 8 = 893, the last
        ''' amount before the note at 901.
        ''' </summary>
        Public Property PayLevel(ByVal Index As Short) As Double
            Get
                Dim ndx As Short
                ' The slot counts from 1 and is passed through LimitRange. PayLevel(3) reads 854 +
                ' 2 * 20 = 894 at 19 and later, and 826 + 2 * 12 = 850 at 18.
                ndx = LimitRange(1, MAX_PAY_LEVELS, Index)
                PayLevel = GetAmount(pbIndex, osPayLevel + (ndx - 1) * osAmountLength)
            End Get
            Set(ByVal Value As Double)
                Dim ndx As Short
                ndx = LimitRange(1, MAX_PAY_LEVELS, Index)
                PutAmount(pbIndex, osPayLevel + (ndx - 1) * osAmountLength, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow CustomerInvoiceNo, with the one-byte CloseOrder after them: 763
        ''' and 767 at 19.
        ''' </summary>
        Public Property PaymentDate() As Date
            Get
                PaymentDate = GetBTDate(pbIndex, osPaymentDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osPaymentDate, Value)
            End Set
        End Property

        Public Property PaymentMethod() As String
            Get
                ' This is text of 21 bytes, separate from the numeric PayMethod.
                PaymentMethod = GetString(pbIndex, osPaymentMethod, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osPaymentMethod, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' The field sits just after the one-byte ProposalAccepted: 6281 at 19, 6215 at 18 and 6197
        ''' at 16 and 17. The timestamp follows it immediately.
        ''' </summary>
        Public Property PayMethod() As Short
            Get
                ' This is an Int16 and exists from 16.
                PayMethod = GetInt16(pbIndex, osPayMethod)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osPayMethod, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset 6292 is one byte past IsManualPayrollCheck at 6291. From 23 on, CCRelatedTrx
        ''' follows four bytes later at 6296.
        ''' </summary>
        Public Property PayMethodRecNum() As Integer
            Get
                ' This exists from 21: four bytes at 6292.
                PayMethodRecNum = GetInt32(pbIndex, osPayMethodRecNum)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osPayMethodRecNum, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow AmountPaid, with WeeksInPayPeriod after them: 848 and 852 at 19,
        ''' 735 and 739 at 11.
        ''' </summary>
        Public Property PayPeriodEnd() As Date
            Get
                PayPeriodEnd = GetBTDate(pbIndex, osPayPeriodEnd)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osPayPeriodEnd, Value)
            End Set
        End Property

        Public Property Period() As Short
            Get
                ' This is an Int16, 5 to 7, in layouts 10 and later.
                Period = GetInt16(pbIndex, osPeriod)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osPeriod, Value)
            End Set
        End Property

        ''' <summary>
        ''' Posted, Prepayment, PrintCheck and BeginningBalance are four consecutive single bytes
        ''' right after Reference: 113 to 116 at 19 and 105 to 108 at 18.
        ''' </summary>
        Public Property Posted() As Boolean
            Get
                Posted = GetBooleanFromByte(pbIndex, osPosted)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osPosted, Value)
            End Set
        End Property
        Public Property Prepayment() As Boolean
            Get
                Prepayment = GetBooleanFromByte(pbIndex, osPrepayment)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osPrepayment, Value)
            End Set
        End Property

        ''' <summary>
        ''' This byte comes directly after StatementNote: 5632 + 161 = 5793 at 19, 5281 + 161 = 5442
        ''' at 10 and 5251 + 161 = 5412 at 11. It is NULL_OFFSET below 10.
        ''' </summary>
        Public Property PrintBeforeInvoiceReference() As Boolean
            Get
                PrintBeforeInvoiceReference = GetBooleanFromByte(pbIndex, osPrintBeforeInvoiceReference)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osPrintBeforeInvoiceReference, Value)
            End Set
        End Property

        Public Property PrintCheck() As Boolean
            Get
                PrintCheck = GetBooleanFromByte(pbIndex, osPrintCheck)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osPrintCheck, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 6280 at 19, 6214 at 18 and 6196 in the 13 to 17 layouts, each time four
        ''' bytes after UPSShipmentRecNum.
        ''' </summary>
        Public Property ProposalAccepted() As Boolean
            Get
                ProposalAccepted = GetBooleanFromByte(pbIndex, osProposalAccepted)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osProposalAccepted, Value)
            End Set
        End Property

        Public Property PurchaseOrderNumber() As String
            Get
                ' This field is 21 bytes, 370 to 391.
                PurchaseOrderNumber = GetString(pbIndex, osPurchaseOrderNumber, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osPurchaseOrderNumber, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' These 21 bytes lie between ShipVia and ShipDate: 666 to 687 at 19 and 613 to 634 in the
        ''' oldest layout.
        ''' </summary>
        Public Property QuoteNumber() As String
            Get
                QuoteNumber = GetString(pbIndex, osQuoteNumber, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osQuoteNumber, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow CCComment: 3607 at 19, 3419 at 18 and 3209 in the 8.02 layout,
        ''' where no CCAmountAuthorized follows.
        ''' </summary>
        Public Property ReceiptDate() As Date
            Get
                ' This field is absent below 8.02.
                ReceiptDate = GetBTDate(pbIndex, osReceiptDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osReceiptDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field starts right after ShipToCountry: 608 + 16 = 624 at 19 and 614 + 16 = 630 at
        ''' 9. In the oldest layout ShipVia takes that place at 576 + 16 = 592.
        ''' </summary>
        Public Property ReceiptNum() As String
            Get
                ' This field is absent below 9.
                ReceiptNum = GetString(pbIndex, osReceiptNum, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osReceiptNum, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' Index is an Integer, unlike the Short offsets elsewhere, and no bound check is made on
        ''' it here.
        ''' </summary>
        Public ReadOnly Property RecordByte(ByVal Index As Integer) As Byte
            Get
                ' This is raw access by absolute byte position. No version mapping applies, so the
                ' same Index means different fields in different layouts.
                RecordByte = GetByte(pbIndex, Index)
            End Get
        End Property

        ''' <summary>
        ''' These four bytes follow the 9-byte SalesTaxCode in every layout: 117 + 9 = 126 at 19 and
        ''' 106 + 9 = 115 below 10.
        ''' </summary>
        Public Property RecurrenceIndex() As Integer
            Get
                RecurrenceIndex = GetInt32(pbIndex, osRecurrenceIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osRecurrenceIndex, Value)
            End Set
        End Property

        Public Property RecurrenceRate() As Short
            Get
                ' This is an Int16 directly after the four-byte RecurrenceIndex (126 to 130).
                RecurrenceRate = GetInt16(pbIndex, osRecurrenceRate)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osRecurrenceRate, Value)
            End Set
        End Property

        ''' <summary>
        ''' Only the Short passed in is used, so any value can be described, including one read from
        ''' the RecurrenceRate property.
        ''' </summary>
        Public ReadOnly Property RecurrenceRateDescription(ByVal RecurrenceRate As Short) As String
            Get
                ' This uses the argument only, not the stored RecurrenceRate. Rates 1 to 8 have
                ' text; 0 and anything else give an empty string.
                Select Case RecurrenceRate
                    Case 1
                        RecurrenceRateDescription = "Weekly"
                    Case 2
                        RecurrenceRateDescription = "Bi-weekly"
                    Case 3
                        RecurrenceRateDescription = "Monthly"
                    Case 4
                        RecurrenceRateDescription = "Per Period"
                    Case 5
                        RecurrenceRateDescription = "Quarterly"
                    Case 6
                        RecurrenceRateDescription = "Yearly"
                    Case 7
                        RecurrenceRateDescription = "Every four weeks"
                    Case 8
                        RecurrenceRateDescription = "Twice a year"
                    Case Else
                        RecurrenceRateDescription = String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The start is always Amount plus one amount width: 72 + 12 = 84 at 18, 70 + 8 = 78 at 11
        ''' and 69 + 8 = 77 below 10.
        ''' </summary>
        Public Property Reference() As String
            Get
                ' This field is 21 bytes, 92 to 113.
                Reference = GetString(pbIndex, osReference, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osReference, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' The field starts four bytes after ShipByDate: 5798 + 4 = 5802 at 19 and 5608 + 4 = 5612
        ''' at 11. In the 10 layout the GUID's 16 bytes sit between them, giving 5638 + 4 + 16 =
        ''' 5658.
        ''' </summary>
        Public Property ReturnAuthorization() As String
            Get
                ' This field is 21 bytes, 5802 to 5823.
                ReturnAuthorization = GetString(pbIndex, osReturnAuthorization, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osReturnAuthorization, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' This byte comes right after the two-byte TrxIsReadOnly: 137 + 2 = 139 at 19 and 143 + 2
        ''' = 145 below 10.
        ''' </summary>
        Public Property Reversed() As Boolean
            Get
                Reversed = GetBooleanFromByte(pbIndex, osReversed)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osReversed, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field lies between RecurrenceRate and HasPartner: 130 + 2 = 132 at 19 and 120 + 2 =
        ''' 122 at 11.
        ''' </summary>
        Public Property SalesRepIndex() As Integer
            Get
                ' This field is absent below 11.
                SalesRepIndex = GetInt32(pbIndex, osSalesRepIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osSalesRepIndex, Value)
            End Set
        End Property

        Public Property SalesTaxCode() As String
            Get
                ' This field is 9 bytes, 117 to 126.
                SalesTaxCode = GetString(pbIndex, osSalesTaxCode, 9)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osSalesTaxCode, Value, 9)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 5798 at 19, 5796 at 18, 5778 at 13, 5608 at 11 and 5638 in every layout
        ''' below 11.
        ''' </summary>
        Public Property ShipByDate() As Date
            Get
                ShipByDate = GetBTDate(pbIndex, osShipByDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osShipByDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow QuoteNumber: 666 + 21 = 687 at 19 and 644 + 21 = 665 at 11.
        ''' </summary>
        Public Property ShipDate() As Date
            Get
                ShipDate = GetBTDate(pbIndex, osShipDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osShipDate, Value)
            End Set
        End Property

        ''' <summary>
        ''' These four bytes follow DropShip, and ShipToName comes after them: 465 and 469 at 19.
        ''' </summary>
        Public Property ShipIndex() As Integer
            Get
                ShipIndex = GetInt32(pbIndex, osShipIndex)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osShipIndex, Value)
            End Set
        End Property

        ''' <summary>
        ''' The ship-to lines, city, state, zip and country start at 509, 540, 571, 592, 595 and 608
        ''' at 19. These are the same gaps as the main address.
        ''' </summary>
        Public Property ShipToAddress1() As String
            Get
                ShipToAddress1 = GetString(pbIndex, osShipToAddress1, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToAddress1, Value, 31)
            End Set
        End Property

        Public Property ShipToAddress2() As String
            Get
                ShipToAddress2 = GetString(pbIndex, osShipToAddress2, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToAddress2, Value, 31)
            End Set
        End Property

        Public Property ShipToCity() As String
            Get
                ShipToCity = GetString(pbIndex, osShipToCity, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToCity, Value, 21)
            End Set
        End Property

        ''' <summary>
        ''' The field is 16 bytes. It ends where ReceiptNum begins from 9 on, and where ShipVia
        ''' begins in the oldest layout.
        ''' </summary>
        Public Property ShipToCountry() As String
            Get
                ShipToCountry = GetString(pbIndex, osShipToCountry, 16)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToCountry, Value, 16)
            End Set
        End Property

        Public Property ShipToName() As String
            Get
                ' This field is 40 bytes, 469 to 509.
                ShipToName = GetString(pbIndex, osShipToName, 40)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToName, Value, 40)
            End Set
        End Property

        Public Property ShipToState() As String
            Get
                ShipToState = GetString(pbIndex, osShipToState, 3)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToState, Value, 3)
            End Set
        End Property

        Public Property ShipToZipcode() As String
            Get
                ' This field is 13 bytes, 595 to 608.
                ShipToZipcode = GetString(pbIndex, osShipToZipcode, 13)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipToZipcode, Value, 13)
            End Set
        End Property

        Public Property ShipVia() As String
            Get
                ' This field is 21 bytes, 645 to 666.
                ShipVia = GetString(pbIndex, osShipVia, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osShipVia, Value, 21)
            End Set
        End Property

        Public Property State() As String
            Get
                ' This field is 3 bytes, 311 to 314.
                State = GetString(pbIndex, osState, 3)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osState, Value, 3)
            End Set
        End Property

        Public Property StatementNote() As String
            Get
                ' This field is 161 bytes, 5632 to 5793. It is absent below 10.
                StatementNote = GetString(pbIndex, osStatementNote, 161)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osStatementNote, Value, 161)
            End Set
        End Property

        Public Property Subindex1() As Byte
            Get
                ' This single byte sits at 0 in every layout, with TrxNumber following at 1.
                Subindex1 = GetByte(pbIndex, osSubindex1)
            End Get
            Set(ByVal Value As Byte)
                PutByte(pbIndex, osSubindex1, Value)
            End Set
        End Property

        ''' <summary>
        ''' This byte comes directly after the two-byte JournalID: at 9 from 10 on and at 7 below
        ''' 10.
        ''' </summary>
        Public Property Subindex2() As Byte
            Get
                Subindex2 = GetByte(pbIndex, osSubindex2)
            End Get
            Set(ByVal Value As Byte)
                PutByte(pbIndex, osSubindex2, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field begins one byte after FromRegister: 6236 at 19, 6170 at 18, 6152 at 13 and
        ''' 5950 at 11.5.
        ''' </summary>
        Public Property SuperRecordNumber() As Integer
            Get
                ' This is four bytes and exists from 11.5.
                SuperRecordNumber = GetInt32(pbIndex, osSuperRecordNumber)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osSuperRecordNumber, Value)
            End Set
        End Property

        ''' <summary>
        ''' At 18 the field spans 5657 to 5688, and TC_CheckNbr follows it.
        ''' </summary>
        Public Property TC_AccountNbr() As String
            Get
                ' The TC_ fields are present only in the 13 to 18 layouts.
                TC_AccountNbr = GetString(pbIndex, osTC_AccountNbr, 31)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_AccountNbr, Value, 31)
            End Set
        End Property

        Public Property TC_BankRoutingNbr() As String
            Get
                TC_BankRoutingNbr = GetString(pbIndex, osTC_BankRoutingNbr, 10)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_BankRoutingNbr, Value, 10)
            End Set
        End Property

        Public Property TC_CheckNbr() As String
            Get
                TC_CheckNbr = GetString(pbIndex, osTC_CheckNbr, 22)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_CheckNbr, Value, 22)
            End Set
        End Property

        Public Property TC_CheckType() As Integer
            Get
                TC_CheckType = GetInt32(pbIndex, osTC_CheckType)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osTC_CheckType, Value)
            End Set
        End Property

        Public Property TC_DLNumber() As String
            Get
                TC_DLNumber = GetString(pbIndex, osTC_DLNumber, 34)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_DLNumber, Value, 34)
            End Set
        End Property

        ''' <summary>
        ''' In the 13 layout this chain sits 18 bytes earlier than at 18: 5588, 5591, 5625, 5629,
        ''' 5639, 5670, 5692 and 5757, up to ShipByDate at 5778.
        ''' </summary>
        Public Property TC_DLState() As String
            Get
                TC_DLState = GetString(pbIndex, osTC_DLState, 3)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_DLState, Value, 3)
            End Set
        End Property

        Public Property TC_Email() As String
            Get
                TC_Email = GetString(pbIndex, osTC_Email, 65)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_Email, Value, 65)
            End Set
        End Property

        Public Property TC_Phone() As String
            Get
                TC_Phone = GetString(pbIndex, osTC_Phone, 21)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTC_Phone, Value, 21)
            End Set
        End Property

        Public Property Terms() As String
            Get
                ' This field is 40 bytes, 419 to 459.
                Terms = GetString(pbIndex, osTerms, 40)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osTerms, Value, 40)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 6283 at 19, 6217 at 18 and 6199 at 17, and NULL_OFFSET below 17.
        ''' </summary>
        Public Property Timestamp() As String
            Get
                ' The timestamp is an 8-byte integer at osTimeStamp, present from 17 on.
                Timestamp = TimestampToDatetime(GetInt64(pbIndex, osTimeStamp))
            End Get
            Set(ByVal Value As String)
                Dim ts As Long
                ' ts starts at 0, and whatever value it holds after this call is what gets stored.
                DatetimeToTimestamp(Value, ts)
                PutInt64(pbIndex, osTimeStamp, ts)
            End Set
        End Property

        ''' <summary>
        ''' The date is at 15 in the 11 to 17 layouts and at 30 below 10.
        ''' </summary>
        Public Property TrxDate() As Date
            Get
                ' This date sits at 17 from 18 on, and at 32 in the 10 layout.
                TrxDate = GetBTDate(pbIndex, osTrxDate)
            End Get
            Set(ByVal Value As Date)
                PutBTDate(pbIndex, osTrxDate, Value)
            End Set
        End Property

        Public Property TrxIsReadOnly() As Short
            Get
                ' This is an Int16, 137 to 139, not a single-byte flag.
                TrxIsReadOnly = GetInt16(pbIndex, osTrxIsReadonly)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osTrxIsReadonly, Value)
            End Set
        End Property

        Public Property TrxNumber() As Integer
            Get
                ' This is four bytes at 1 in every layout.
                TrxNumber = GetInt32(pbIndex, osTrxNumber)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osTrxNumber, Value)
            End Set
        End Property

        ''' <summary>
        ''' The field starts where the 2001-byte note ends: 1254 + 2001 = 3255 at 19 and 901 + 2001
        ''' = 2902 at 11.
        ''' </summary>
        Public Property TrxVoidedBy() As Integer
            Get
                TrxVoidedBy = GetInt32(pbIndex, osTrxVoidedBy)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osTrxVoidedBy, Value)
            End Set
        End Property

        ''' <summary>
        ''' The offset is 6210 at 18, 6192 at 13 and 5990 at 12, each time right after the 15-byte
        ''' AppName.
        ''' </summary>
        Public Property UPSShipmentRecNum() As Integer
            Get
                ' This exists from 12: four bytes, 6276 to 6280.
                UPSShipmentRecNum = GetInt32(pbIndex, osUPSShipmentRecNum)
            End Get
            Set(ByVal Value As Integer)
                PutInt32(pbIndex, osUPSShipmentRecNum, Value)
            End Set
        End Property

        ''' <summary>
        ''' This single byte lies between OrderNumber and CustomerInvoiceNo: 741 at 19 and 690 at
        ''' 11.
        ''' </summary>
        Public Property WaitingOnBill() As Boolean
            Get
                WaitingOnBill = GetBooleanFromByte(pbIndex, osWaitingOnbill)
            End Get
            Set(ByVal Value As Boolean)
                PutBooleanToByte(pbIndex, osWaitingOnbill, Value)
            End Set
        End Property

        Public Property WeeksInPayPeriod() As Short
            Get
                ' This is an Int16, 852 to 854, directly before the pay-level block.
                WeeksInPayPeriod = GetInt16(pbIndex, osWeeksInPayPeriod)
            End Get
            Set(ByVal Value As Short)
                PutInt16(pbIndex, osWeeksInPayPeriod, Value)
            End Set
        End Property

        Public Property Zipcode() As String
            Get
                ' This field is 13 bytes, 314 up to Country at 327.
                Zipcode = GetString(pbIndex, osZipcode, 13)
            End Get
            Set(ByVal Value As String)
                PutString(pbIndex, osZipcode, Value, 13)
            End Set
        End Property

        ''' <summary>
        ''' This is the buffer number passed to every Get/Put helper. The instance holds no record
        ''' bytes itself, so anything using the same number sees the same fields. It is 0 until
        ''' Initialize sets it.
        ''' </summary>
        Private pbIndex As Short = 0
        ''' <summary>
        ''' This is a Double so that fractional versions such as 8.02 and 11.5 can select layouts.
        ''' It is 0 until Initialize copies it from ThreadArray.
        ''' </summary>
        Private ptVersion As Double = 0

        ' Record offsets, set by version
        Private osAccountDescription As Short
        ''' <summary>
        ''' A field missing from a layout gets NULL_OFFSET. The Get/Put helpers receive that value
        ''' unchanged, so what an absent field reads back or accepts is up to them.
        ''' </summary>
        Private osAddress1 As Short
        Private osAddress2 As Short
        Private osAmount As Short
        Private osAmountPaid As Short
        Private osAppName As Short
        Private osBeginningBalance As Short
        Private osCC_VANReference As Short
        Private osCCAddress1 As Short
        Private osCCAddress2 As Short
        Private osCCAmountAuthorized As Short
        Private osCCAuthorization As Short
        Private osCCAuthStatus As Short
        Private osCCCity As Short
        Private osCCComment As Short
        Private osCCCountry As Short
        Private osCCEncryptedCard As Short
        Private osCCExpirationDate As Short
        Private osCCRelatedTrx As Short
        Private osCCState As Short
        Private osCcStoredAcctRef As Short
        Private osCCZipcode As Short
        Private osCCName As Short
        Private osCity As Short
        Private osCloseOrder As Short
        Private osCountry As Short
        Private osCreditCardMaskedNbr As Short
        Private osCustomerInvoiceNo As Short
        Private osCustomerSONo As Short
        Private osDateCleared As Short
        Private osDateDue As Short
        Private osDateSent As Short
        Private osDepositDate As Short
        Private osDepositTicketID As Short
        Private osDescription As Short
        Private osDirDepCmpnyAcctNumb As Short
        Private osDirDepCmpnyRtngNumb As Short
        Private osDirDepDist As Short
        Private osDirectDepositCheck As Short
        Private osDiscountAmount As Short
        Private osDiscountDate As Short
        Private osDropShip As Short
        Private osECApprovalType As Short
        Private osECommerceSale As Short
        Private osElectronicID As Short
        Private osElectronicPayment As Short
        Private osFromRegister As Short
        Private osGoodThruDate As Short
        Private osGUID As Short
        Private osHasPartner As Short
        Private osIDIndex As Short
        Private osInternalNote As Short
        Private osIsManualPayrollCheck As Short
        Private osJournalCode As Short
        Private osJournalID As Short
        Private osJournalEx As Short
        Private osJrnlTypeEx As Short
        Private osLastUpdateCounter As Short
        Private osMainAccountIndex As Short
        Private osMemorizedID As Short
        Private osMemorizedRemitToIdx As Short
        Private osMemorizedShipToIdx As Short
        Private osMemo As Short
        Private osName As Short
        Private osNote As Short
        Private osNotePrintsAfterItems As Short
        Private osNRecord As Short
        Private osNumOrderLines As Short
        Private osOrderNumber As Short
        Private osOtherIndex As Short
        Private osOtherReceipt As Short
        Private osPaidOnInvoice As Short
        ''' <summary>
        ''' This is the base of the twenty pay-level amounts. The PayLevel property and ClearRecord
        ''' both add a multiple of osAmountLength to it.
        ''' </summary>
        Private osPayLevel As Short
        Private osPaymentDate As Short
        Private osPaymentMethod As Short
        Private osPayMethod As Short
        Private osPayMethodRecNum As Short
        Private osPayPeriodEnd As Short
        Private osPeriod As Short
        Private osPosted As Short
        Private osPrepayment As Short
        Private osPrintBeforeInvoiceReference As Short
        Private osPrintCheck As Short
        Private osProposalAccepted As Short
        Private osPurchaseOrderNumber As Short
        Private osQuoteNumber As Short
        Private osReceiptDate As Short
        Private osReceiptNum As Short
        Private osRecurrenceIndex As Short
        Private osRecurrenceRate As Short
        Private osReference As Short
        Private osReturnAuthorization As Short
        Private osReversed As Short
        Private osSalesRepIndex As Short
        Private osSalesTaxCode As Short
        Private osShipByDate As Short
        Private osShipDate As Short
        Private osShipIndex As Short
        Private osShipToAddress1 As Short
        Private osShipToAddress2 As Short
        Private osShipToCity As Short
        Private osShipToCountry As Short
        Private osShipToState As Short
        Private osShipToZipcode As Short
        Private osShipToName As Short
        Private osShipVia As Short
        Private osState As Short
        Private osStatementNote As Short
        Private osSubindex1 As Short
        Private osSubindex2 As Short
        Private osSuperRecordNumber As Short
        Private osTC_AccountNbr As Short
        Private osTC_BankRoutingNbr As Short
        Private osTC_CheckNbr As Short
        Private osTC_CheckType As Short
        Private osTC_DLNumber As Short
        Private osTC_DLState As Short
        Private osTC_Email As Short
        Private osTC_Phone As Short
        Private osTerms As Short
        Private osTimeStamp As Short
        Private osTrxDate As Short
        Private osTrxIsReadonly As Short
        Private osTrxNumber As Short
        Private osTrxVoidedBy As Short
        Private osUPSShipmentRecNum As Short
        Private osWaitingOnbill As Short
        Private osWeeksInPayPeriod As Short
        Private osZipcode As Short
        ''' <summary>
        ''' The osDD fields count from the start of one direct-deposit slot. The other os fields are
        ''' absolute positions in the record.
        ''' </summary>
        Private osDDIsDDDistLocked As Short
        Private osDDTransactionCode As Short
        Private osDDAccountNumber As Short
        Private osDDRoutingNumber As Short
        Private osDDDrctDpstGUID As Short
        Private osDDAmtPctToDistribute As Short
        Private osDDAmount As Short
        Private osDDAllocationMethod As Short
        ''' <summary>
        ''' This is the stride between slots, 94, 78 or 70 bytes by version. It must equal the sum
        ''' of the field widths in one slot.
        ''' </summary>
        Private osDDLength As Short
        ''' <summary>
        ''' This is the stride between consecutive pay-level amounts, set at the end of
        ''' SetVersionData.
        ''' </summary>
        Private osAmountLength As Short

        '
        ' Sets the offsets based on version
        '
        Private Sub SetVersionData()
            ' SetVersionData fills every offset field for the layout chosen by ptVersion. The four
            ' checks at the top set only fields that the chain below never assigns, so it does not
            ' matter that they run first.
            If ptVersion >= 20 Then ' PJ2010
                ' The fixed 6291 only fits the 19 layout, which every version from 20 falls into.
                ' The chain below never assigns this field.
                osIsManualPayrollCheck = 6291
            Else
                osIsManualPayrollCheck = NULL_OFFSET
            End If

            ' A version of 22 takes this branch but not the 23 test below. It gets PayMethodRecNum
            ' but not CCRelatedTrx or the VAN reference.
            If ptVersion >= 21 Then ' PTOL
                osPayMethodRecNum = 6292
            Else
                osPayMethodRecNum = NULL_OFFSET
            End If

            If ptVersion >= 23 Then ' 2013 CA - TrxType 46, VAN reference number
                osCCRelatedTrx = 6296
                osCC_VANReference = 6300
            Else
                osCCRelatedTrx = NULL_OFFSET
                osCC_VANReference = NULL_OFFSET
            End If

            ' PJ2010
            If ptVersion >= 19 Then
                ' This is the layout for 19 and above. Amounts are 20 bytes wide here, so every
                ' field after the first amount sits later than in the 18 layout. For example,
                ' Reference is at 72 + 20 = 92 here, against 72 + 12 = 84 in the 18 layout.
                osSubindex1 = 0
                ' TrxNumber is four bytes, so Period starts at 5 in every layout from 10 on.
                osTrxNumber = 1
                osPeriod = 5
                osJournalID = 7
                osSubindex2 = 9
                osJournalEx = 10
                osJournalCode = 12
                ' JournalCode takes one byte at 12, so IDIndex starts at 13. TrxDate follows at 17
                ' and the 16-byte GUID at 21, which ends at NRecord, 37.
                osIDIndex = 13
                osTrxDate = 17
                osGUID = 21
                osNRecord = 37
                osDescription = 41
                osAmount = 72
                osReference = 92
                osPosted = 113
                osPrepayment = 114
                osPrintCheck = 115
                osBeginningBalance = 116
                osDateCleared = NULL_OFFSET
                osSalesTaxCode = 117
                osRecurrenceIndex = 126
                osRecurrenceRate = 130
                osSalesRepIndex = 132
                osHasPartner = 136
                osTrxIsReadonly = 137
                osReversed = 139
                osMemo = 140
                osDepositTicketID = 171
                osDepositDate = 180
                osMainAccountIndex = 184
                ' Name starts where the four-byte MainAccountIndex ends, at 184 + 4.
                osName = 188
                osAddress1 = 228
                osAddress2 = 259
                osCity = 290
                osState = 311
                osZipcode = 314
                osCountry = 327
                osPaymentMethod = 343
                osOtherReceipt = 364
                osOtherIndex = 366
                osPurchaseOrderNumber = 370
                osDateDue = 391
                osDiscountDate = 395
                osDiscountAmount = 399
                osTerms = 419
                osGoodThruDate = 459
                osNotePrintsAfterItems = 463
                osDropShip = 464
                osShipIndex = 465
                osShipToName = 469
                osShipToAddress1 = 509
                osShipToAddress2 = 540
                osShipToCity = 571
                osShipToState = 592
                osShipToZipcode = 595
                osShipToCountry = 608
                osReceiptNum = 624
                osShipVia = 645
                osQuoteNumber = 666
                osShipDate = 687
                osMemorizedID = 691
                osMemorizedShipToIdx = 712
                osMemorizedRemitToIdx = 716
                osOrderNumber = 720
                osWaitingOnbill = 741
                osCustomerInvoiceNo = 742
                osPaymentDate = 763
                osCloseOrder = 767
                osElectronicPayment = 768
                osDateSent = 769
                osElectronicID = 773
                osAccountDescription = 784
                osNumOrderLines = 806
                osPaidOnInvoice = 808
                osAmountPaid = 828
                osPayPeriodEnd = 848
                osWeeksInPayPeriod = 852
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 20 with the width of each field
                osPayLevel = 854
                ' The pay-level block holds 20 amounts: 854 + 20 * 20 = 1254, which is where the
                ' note starts. The note then spans 2001 bytes, up to 3255.
                osNote = 1254
                ' 2005 fields...

                osTrxVoidedBy = 3255
                osJrnlTypeEx = 3259
                osCCName = 3263
                osCCAddress1 = 3303
                osCCAddress2 = 3334
                osCCCity = 3365
                osCCState = 3386
                osCCZipcode = 3389
                osCCCountry = 3402
                osCCEncryptedCard = NULL_OFFSET   'replaced by CcStoredAcctRef (decimal 16)
                osCcStoredAcctRef = 3418
                osCreditCardMaskedNbr = 3434  '***deprecate do not save this ever
                osCCExpirationDate = 3465
                osCCAuthorization = 3469
                osCCAuthStatus = 3476
                osCCComment = 3478
                osReceiptDate = 3607
                osCCAmountAuthorized = 3611
                osInternalNote = 3631

                ' InternalNote's 2001 bytes end here: 3631 + 2001 = 5632.
                osStatementNote = 5632
                osPrintBeforeInvoiceReference = 5793
                osECommerceSale = 5794
                ' This layout has no place for the e-commerce approval type or the TC_ check
                ' fields, although the 13 to 18 layouts carry them. So ShipByDate follows
                ' ECommerceSale directly: 5794 + 4 = 5798.
                osECApprovalType = NULL_OFFSET

                osTC_DLState = NULL_OFFSET
                osTC_DLNumber = NULL_OFFSET
                osTC_CheckType = NULL_OFFSET
                osTC_BankRoutingNbr = NULL_OFFSET
                osTC_AccountNbr = NULL_OFFSET
                osTC_CheckNbr = NULL_OFFSET
                osTC_Email = NULL_OFFSET
                osTC_Phone = NULL_OFFSET

                osShipByDate = 5798
                osReturnAuthorization = 5802
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = 5823
                osDirDepCmpnyAcctNumb = 5827
                osDirDepCmpnyRtngNumb = 5845
                ' This is the base of the direct-deposit slots. The slot properties add (slot - 1)
                ' * osDDLength plus a field offset from the block at the end of this method.
                osDirDepDist = 5855

                osLastUpdateCounter = 6231
                osFromRegister = 6235
                osSuperRecordNumber = 6236
                osCustomerSONo = 6240
                osAppName = 6261
                osUPSShipmentRecNum = 6276
                osProposalAccepted = 6280  ' 1 byte
                osPayMethod = 6281
                osTimeStamp = 6283

                'end of 2005 fields
            ElseIf ptVersion >= 18 Then
                ' This is the layout for 18. Amounts are 12 bytes wide, and JournalEx takes the
                ' two bytes at 10, which pushes JournalCode to 12.
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 5
                osJournalID = 7
                osSubindex2 = 9
                osJournalEx = 10
                osJournalCode = 12
                osIDIndex = 13
                osTrxDate = 17
                osGUID = 21
                osNRecord = 37
                osDescription = 41
                osAmount = 72
                osReference = 84
                osPosted = 105
                osPrepayment = 106
                osPrintCheck = 107
                osBeginningBalance = 108
                osDateCleared = 109
                osSalesTaxCode = 113
                osRecurrenceIndex = 122
                osRecurrenceRate = 126
                osSalesRepIndex = 128
                osHasPartner = 132
                osTrxIsReadonly = 133
                osReversed = 135
                osMemo = 136
                osDepositTicketID = 167
                osDepositDate = 176
                osMainAccountIndex = 180
                osName = 184
                osAddress1 = 224
                osAddress2 = 255
                osCity = 286
                osState = 307
                osZipcode = 310
                osCountry = 323
                osPaymentMethod = 339
                osOtherReceipt = 360
                osOtherIndex = 362
                osPurchaseOrderNumber = 366
                osDateDue = 387
                osDiscountDate = 391
                osDiscountAmount = 395
                osTerms = 407
                osGoodThruDate = 447
                osNotePrintsAfterItems = 451
                osDropShip = 452
                osShipIndex = 453
                osShipToName = 457
                osShipToAddress1 = 497
                osShipToAddress2 = 528
                osShipToCity = 559
                osShipToState = 580
                osShipToZipcode = 583
                osShipToCountry = 596
                osReceiptNum = 612
                osShipVia = 633
                osQuoteNumber = 654
                osShipDate = 675
                osMemorizedID = 679
                osMemorizedShipToIdx = 700
                osMemorizedRemitToIdx = 704
                osOrderNumber = 708
                osWaitingOnbill = 729
                osCustomerInvoiceNo = 730
                osPaymentDate = 751
                osCloseOrder = 755
                osElectronicPayment = 756
                osDateSent = 757
                osElectronicID = 761
                ' 772 + 22 = 794, which is where NumOrderLines begins in this layout.
                osAccountDescription = 772
                osNumOrderLines = 794
                osPaidOnInvoice = 796
                osAmountPaid = 808
                osPayPeriodEnd = 820
                osWeeksInPayPeriod = 824
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 20 with the width of each field
                osPayLevel = 826
                ' 826 + 20 * 12 = 1066 ends the pay-level block, and the note then runs to 1066 +
                ' 2001 = 3067.
                osNote = 1066
                ' 2005 fields...

                osTrxVoidedBy = 3067
                osJrnlTypeEx = 3071
                osCCName = 3075
                osCCAddress1 = 3115
                osCCAddress2 = 3146
                osCCCity = 3177
                osCCState = 3198
                osCCZipcode = 3201
                osCCCountry = 3214
                osCCEncryptedCard = NULL_OFFSET   'replaced by CcStoredAcctRef (decimal 16)
                osCcStoredAcctRef = 3230
                osCreditCardMaskedNbr = 3246  '***should be deprecated... do not save any longer
                osCCExpirationDate = 3277
                osCCAuthorization = 3281
                osCCAuthStatus = 3288
                osCCComment = 3290
                osReceiptDate = 3419
                osCCAmountAuthorized = 3423
                osInternalNote = 3435

                osStatementNote = 5436
                osPrintBeforeInvoiceReference = 5597
                osECommerceSale = 5598
                osECApprovalType = 5602

                ' The TC_ fields are packed back to back. DLState 5606 + 3 = 5609, DLNumber + 34 =
                ' 5643, CheckType + 4 = 5647, routing + 10 = 5657, account + 31 = 5688, check
                ' number + 22 = 5710, email + 65 = 5775, phone + 21 = 5796, where ShipByDate
                ' begins.
                osTC_DLState = 5606
                osTC_DLNumber = 5609
                osTC_CheckType = 5643
                osTC_BankRoutingNbr = 5647
                osTC_AccountNbr = 5657
                osTC_CheckNbr = 5688
                osTC_Email = 5710
                osTC_Phone = 5775
                osShipByDate = 5796
                osReturnAuthorization = 5800
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = 5821
                osDirDepCmpnyAcctNumb = 5825
                osDirDepCmpnyRtngNumb = 5843
                ' Four 78-byte slots run from 5853 to 5853 + 312 = 6165, where LastUpdateCounter
                ' begins.
                osDirDepDist = 5853

                osLastUpdateCounter = 6165
                osFromRegister = 6169
                osSuperRecordNumber = 6170
                osCustomerSONo = 6174
                osAppName = 6195
                osUPSShipmentRecNum = 6210
                osProposalAccepted = 6214  ' 1 byte
                osPayMethod = 6215
                ' The timestamp follows PayMethod at 6215 + 2, and its eight bytes end at 6225.
                osTimeStamp = 6217

            ElseIf ptVersion >= 13 Then
                ' Layouts 13 to 17 have no JournalEx, so JournalCode sits at 10. Everything up to
                ' Amount is two bytes earlier than in 18 (70 instead of 72).
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 5
                osJournalID = 7
                osSubindex2 = 9
                osJournalEx = NULL_OFFSET
                osJournalCode = 10
                osIDIndex = 11
                osTrxDate = 15
                osGUID = 19
                osNRecord = 35
                osDescription = 39
                osAmount = 70
                osReference = 82
                osPosted = 103
                osPrepayment = 104
                osPrintCheck = 105
                osBeginningBalance = 106
                osDateCleared = 107
                osSalesTaxCode = 111
                osRecurrenceIndex = 120
                osRecurrenceRate = 124
                osSalesRepIndex = 126
                osHasPartner = 130
                osTrxIsReadonly = 131
                osReversed = 133
                osMemo = 134
                osDepositTicketID = 165
                osDepositDate = 174
                osMainAccountIndex = 178
                osName = 182
                osAddress1 = 222
                osAddress2 = 253
                osCity = 284
                osState = 305
                osZipcode = 308
                osCountry = 321
                osPaymentMethod = 337
                osOtherReceipt = 358
                osOtherIndex = 360
                osPurchaseOrderNumber = 364
                osDateDue = 385
                osDiscountDate = 389
                osDiscountAmount = 393
                osTerms = 405
                osGoodThruDate = 445
                osNotePrintsAfterItems = 449
                osDropShip = 450
                osShipIndex = 451
                osShipToName = 455
                osShipToAddress1 = 495
                osShipToAddress2 = 526
                osShipToCity = 557
                osShipToState = 578
                osShipToZipcode = 581
                osShipToCountry = 594
                osReceiptNum = 610
                osShipVia = 631
                osQuoteNumber = 652
                osShipDate = 673
                ' MemorizedID and the two memorized indexes first appear in this layout, after
                ' ShipDate at 673 + 4 = 677.
                osMemorizedID = 677
                osMemorizedShipToIdx = 698
                osMemorizedRemitToIdx = 702
                osOrderNumber = 706
                osWaitingOnbill = 727
                osCustomerInvoiceNo = 728
                osPaymentDate = 749
                osCloseOrder = 753
                osElectronicPayment = 754
                osDateSent = 755
                osElectronicID = 759
                ' 770 + 22 = 792, which is NumOrderLines.
                osAccountDescription = 770
                osNumOrderLines = 792
                osPaidOnInvoice = 794
                osAmountPaid = 806
                osPayPeriodEnd = 818
                osWeeksInPayPeriod = 822
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 2 with the width of each field
                osPayLevel = 824
                ' 824 + 20 * 12 = 1064 is the end of the pay-level block, and the note runs to
                ' 3065.
                osNote = 1064
                ' 2005 fields...

                osTrxVoidedBy = 3065
                osJrnlTypeEx = 3069
                osCCName = 3073
                osCCAddress1 = 3113
                osCCAddress2 = 3144
                osCCCity = 3175
                osCCState = 3196
                osCCZipcode = 3199
                osCCCountry = 3212
                ' Here CCEncryptedCard has an offset while CcStoredAcctRef and CreditCardMaskedNbr
                ' do not. From 18 on it is the other way round.
                osCCEncryptedCard = 3228
                osCcStoredAcctRef = NULL_OFFSET
                osCreditCardMaskedNbr = NULL_OFFSET
                osCCExpirationDate = 3259
                osCCAuthorization = 3263
                osCCAuthStatus = 3270
                osCCComment = 3272
                osReceiptDate = 3401
                osCCAmountAuthorized = 3405
                ' 3405 + 12 = 3417, right after the 12-byte CCAmountAuthorized.
                osInternalNote = 3417

                ' 3417 + 2001 = 5418, the end of InternalNote.
                osStatementNote = 5418
                osPrintBeforeInvoiceReference = 5579
                osECommerceSale = 5580
                osECApprovalType = 5584

                osTC_DLState = 5588
                osTC_DLNumber = 5591
                osTC_CheckType = 5625
                osTC_BankRoutingNbr = 5629
                osTC_AccountNbr = 5639
                osTC_CheckNbr = 5670
                osTC_Email = 5692
                osTC_Phone = 5757
                osShipByDate = 5778
                osReturnAuthorization = 5782
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = 5803
                osDirDepCmpnyAcctNumb = 5807
                osDirDepCmpnyRtngNumb = 5825
                ' 5825 + 10 = 5835, and four 78-byte slots end at 6147.
                osDirDepDist = 5835

                osLastUpdateCounter = 6147
                osFromRegister = 6151
                osSuperRecordNumber = 6152
                osCustomerSONo = 6156
                osAppName = 6177
                osUPSShipmentRecNum = 6192
                osProposalAccepted = 6196
                If ptVersion >= 16 Then
                    ' PayMethod appears at 16, right after the one-byte ProposalAccepted: 6196 + 1
                    ' = 6197.
                    osPayMethod = 6197
                Else
                    osPayMethod = NULL_OFFSET
                End If
                If ptVersion >= 17 Then
                    ' The timestamp appears at 17, after the two-byte PayMethod: 6197 + 2 = 6199.
                    osTimeStamp = 6199
                Else
                    osTimeStamp = NULL_OFFSET
                End If

            ElseIf ptVersion >= 11 Then
                ' This covers layouts from 11 up to below 13. Amounts are 8 bytes wide, so
                ' Reference is at 70 + 8 = 78.
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 5
                osJournalID = 7
                osSubindex2 = 9
                osJournalEx = NULL_OFFSET
                osJournalCode = 10
                osIDIndex = 11
                osTrxDate = 15
                osGUID = 19
                osNRecord = 35
                osDescription = 39
                osAmount = 70
                osReference = 78
                osPosted = 99
                osPrepayment = 100
                osPrintCheck = 101
                osBeginningBalance = 102
                osDateCleared = 103
                osSalesTaxCode = 107
                osRecurrenceIndex = 116
                osRecurrenceRate = 120
                osSalesRepIndex = 122
                osHasPartner = 126
                osTrxIsReadonly = 127
                osReversed = 129
                osMemo = 130
                osDepositTicketID = 161
                osDepositDate = 170
                osMainAccountIndex = 174
                osName = 178
                osAddress1 = 218
                osAddress2 = 249
                osCity = 280
                osState = 301
                osZipcode = 304
                osCountry = 317
                osPaymentMethod = 333
                osOtherReceipt = 354
                osOtherIndex = 356
                osPurchaseOrderNumber = 360
                osDateDue = 381
                osDiscountDate = 385
                osDiscountAmount = 389
                osTerms = 397
                osGoodThruDate = 437
                osNotePrintsAfterItems = 441
                osDropShip = 442
                osShipIndex = 443
                osShipToName = 447
                osShipToAddress1 = 487
                osShipToAddress2 = 518
                osShipToCity = 549
                osShipToState = 570
                osShipToZipcode = 573
                osShipToCountry = 586
                osReceiptNum = 602
                osShipVia = 623
                osQuoteNumber = 644
                osShipDate = 665
                osMemorizedID = NULL_OFFSET
                osMemorizedShipToIdx = NULL_OFFSET
                osMemorizedRemitToIdx = NULL_OFFSET
                osOrderNumber = 669
                osWaitingOnbill = 690
                osCustomerInvoiceNo = 691
                osPaymentDate = 712
                osCloseOrder = 716
                osElectronicPayment = NULL_OFFSET
                osDateSent = NULL_OFFSET
                osElectronicID = NULL_OFFSET
                osAccountDescription = NULL_OFFSET
                osNumOrderLines = 717
                osPaidOnInvoice = 719
                osAmountPaid = 727
                osPayPeriodEnd = 735
                osWeeksInPayPeriod = 739
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 2 with the width of each field
                osPayLevel = 741
                osNote = 901
                ' 2005 fields...

                osTrxVoidedBy = 2902
                osJrnlTypeEx = 2906
                osCCName = 2910
                osCCAddress1 = 2950
                osCCAddress2 = 2981
                osCCCity = 3012
                osCCState = 3033
                osCCZipcode = 3036
                osCCCountry = 3049
                ' 3049 + 16 = 3065, straight after CCCountry. The span runs 31 bytes to the
                ' expiration date at 3096.
                osCCEncryptedCard = 3065
                osCcStoredAcctRef = NULL_OFFSET
                osCreditCardMaskedNbr = NULL_OFFSET
                osCCExpirationDate = 3096
                osCCAuthorization = 3100
                osCCAuthStatus = 3107
                osCCComment = 3109
                osReceiptDate = 3238
                osCCAmountAuthorized = 3242
                osInternalNote = 3250

                osStatementNote = 5251
                osPrintBeforeInvoiceReference = 5412
                osECommerceSale = NULL_OFFSET
                osECApprovalType = NULL_OFFSET

                osTC_DLState = NULL_OFFSET
                osTC_DLNumber = NULL_OFFSET
                osTC_CheckType = NULL_OFFSET
                osTC_BankRoutingNbr = NULL_OFFSET
                osTC_AccountNbr = NULL_OFFSET
                osTC_CheckNbr = NULL_OFFSET
                osTC_Email = NULL_OFFSET
                osTC_Phone = NULL_OFFSET

                ' In this layout no field is mapped between 5413, the byte after
                ' PrintBeforeInvoiceReference, and 5608.
                osShipByDate = 5608
                osReturnAuthorization = 5612
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = 5633
                osDirDepCmpnyAcctNumb = 5637
                osDirDepCmpnyRtngNumb = 5655
                ' 5655 + 10 = 5665, and four 70-byte slots end at 5945.
                osDirDepDist = 5665

                osLastUpdateCounter = 5945
                osFromRegister = 5949

                ' ptVersion is a Double, so only 11.5 and later get SuperRecordNumber. Earlier
                ' 11.x versions keep NULL_OFFSET.
                If ptVersion >= 11.5 Then
                    osSuperRecordNumber = 5950
                Else
                    osSuperRecordNumber = NULL_OFFSET
                End If

                ' 12.0 Begin

                If ptVersion >= 12 Then
                    ' These fields arrive at 12: CustomerSONo at 5954, AppName at 5954 + 21 =
                    ' 5975, UPSShipmentRecNum at 5975 + 15 = 5990.
                    osCustomerSONo = 5954
                    osAppName = 5975
                    osUPSShipmentRecNum = 5990
                Else
                    osCustomerSONo = NULL_OFFSET
                    osAppName = NULL_OFFSET
                    osUPSShipmentRecNum = NULL_OFFSET
                End If

                ' 12.0 End

                osPayMethod = NULL_OFFSET
                ' Neither PayMethod nor the timestamp exists below 13. The 13 branch adds them at
                ' 16 and 17.
                osTimeStamp = NULL_OFFSET

            ElseIf ptVersion >= 10 Then
                ' The 10 layout shares 0 to 11 with 11 but puts NRecord and Description one byte
                ' later, at 36 and 40. HasPartner is at 144, well after RecurrenceRate ends at
                ' 123.
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 5
                osJournalID = 7
                osSubindex2 = 9
                osJournalEx = NULL_OFFSET
                osJournalCode = 10
                osIDIndex = 11
                ' In the 10 layout TrxDate is at 32, and the GUID on the next line sits at 5642,
                ' far past the header fields.
                osTrxDate = 32
                osGUID = 5642
                osNRecord = 36
                osDescription = 40
                ' 40 + 31 = 71, the end of Description.
                osAmount = 71
                osReference = 79
                osPosted = 100
                osPrepayment = 101
                osPrintCheck = 102
                osBeginningBalance = 103
                osDateCleared = 104
                osSalesTaxCode = 108
                osRecurrenceIndex = 117
                osRecurrenceRate = 121
                osSalesRepIndex = NULL_OFFSET
                osHasPartner = 144
                osTrxIsReadonly = 145
                osReversed = 147
                osMemo = 148
                osDepositTicketID = 179
                osDepositDate = 188
                osMainAccountIndex = NULL_OFFSET
                osName = 208
                osAddress1 = 248
                osAddress2 = 279
                osCity = 310
                osState = 331
                osZipcode = 334
                osCountry = 347
                osPaymentMethod = 363
                osOtherReceipt = 384
                osOtherIndex = 386
                osPurchaseOrderNumber = 390
                osDateDue = 411
                osDiscountDate = 415
                osDiscountAmount = 419
                osTerms = 427
                osGoodThruDate = 467
                osNotePrintsAfterItems = 471
                osDropShip = 472
                osShipIndex = 473
                osShipToName = 477
                osShipToAddress1 = 517
                osShipToAddress2 = 548
                osShipToCity = 579
                osShipToState = 600
                osShipToZipcode = 603
                osShipToCountry = 616
                osReceiptNum = 632
                osShipVia = 653
                osQuoteNumber = 674
                osShipDate = 695
                osMemorizedID = NULL_OFFSET
                osMemorizedShipToIdx = NULL_OFFSET
                osMemorizedRemitToIdx = NULL_OFFSET
                osOrderNumber = 699
                osWaitingOnbill = 720
                osCustomerInvoiceNo = 721
                osPaymentDate = 742
                osCloseOrder = 746
                osElectronicPayment = NULL_OFFSET
                osDateSent = NULL_OFFSET
                osElectronicID = NULL_OFFSET
                osAccountDescription = NULL_OFFSET
                osNumOrderLines = 747
                osPaidOnInvoice = 749
                osAmountPaid = 757
                osPayPeriodEnd = 765
                osWeeksInPayPeriod = 769
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 2 with the width of each field
                osPayLevel = 771
                osNote = 931
                ' 2005 fields...

                osTrxVoidedBy = 2932
                osJrnlTypeEx = 2936
                osCCName = 2940
                osCCAddress1 = 2980
                osCCAddress2 = 3011
                osCCCity = 3042
                osCCState = 3063
                osCCZipcode = 3066
                osCCCountry = 3079
                osCCEncryptedCard = 3095
                osCcStoredAcctRef = NULL_OFFSET
                osCreditCardMaskedNbr = NULL_OFFSET
                osCCExpirationDate = 3126
                osCCAuthorization = 3130
                osCCAuthStatus = 3137
                osCCComment = 3139
                osReceiptDate = 3268
                osCCAmountAuthorized = 3272
                ' 3272 + 8 = 3280, right after the 8-byte CCAmountAuthorized.
                osInternalNote = 3280

                ' 3280 + 2001 = 5281, the end of InternalNote.
                osStatementNote = 5281
                osPrintBeforeInvoiceReference = 5442
                osECommerceSale = NULL_OFFSET
                osECApprovalType = NULL_OFFSET

                osTC_DLState = NULL_OFFSET
                osTC_DLNumber = NULL_OFFSET
                osTC_CheckType = NULL_OFFSET
                osTC_BankRoutingNbr = NULL_OFFSET
                osTC_AccountNbr = NULL_OFFSET
                osTC_CheckNbr = NULL_OFFSET
                osTC_Email = NULL_OFFSET
                osTC_Phone = NULL_OFFSET

                osShipByDate = 5638
                osReturnAuthorization = 5658
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = NULL_OFFSET
                osDirDepCmpnyAcctNumb = NULL_OFFSET
                osDirDepCmpnyRtngNumb = NULL_OFFSET
                ' -10000 marks the direct-deposit block as absent for layouts below 11. It is a
                ' base that the slot properties add to, not a field offset handed on as is the way
                ' NULL_OFFSET is.
                osDirDepDist = -10000

                ' The 10 layout maps no field after the direct-deposit area, so all eight of these
                ' stay NULL_OFFSET.
                osLastUpdateCounter = NULL_OFFSET
                osFromRegister = NULL_OFFSET
                osSuperRecordNumber = NULL_OFFSET
                osCustomerSONo = NULL_OFFSET
                osAppName = NULL_OFFSET
                osUPSShipmentRecNum = NULL_OFFSET
                osPayMethod = NULL_OFFSET
                osTimeStamp = NULL_OFFSET

            ElseIf ptVersion >= 9 Then
                ' This is the layout for 9 up to below 10. It has no GUID, and Period sits at 3.
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 3
                osJournalID = 5
                osSubindex2 = 7
                osJournalEx = NULL_OFFSET
                osJournalCode = 8
                osIDIndex = 13
                osTrxDate = 30
                osGUID = NULL_OFFSET
                osNRecord = 34
                osDescription = 38
                osAmount = 69
                osReference = 77
                osPosted = 98
                osPrepayment = 99
                osPrintCheck = 100
                osBeginningBalance = 101
                osDateCleared = 102
                osSalesTaxCode = 106
                osRecurrenceIndex = 115
                osRecurrenceRate = 119
                osSalesRepIndex = NULL_OFFSET
                osHasPartner = 142
                osTrxIsReadonly = 143
                osReversed = 145
                osMemo = 146
                osDepositTicketID = 177
                ' 177 + 9 = 186, right after DepositTicketID. The oldest layout has no DepositDate
                ' and puts Name at 186 instead.
                osDepositDate = 186
                osMainAccountIndex = NULL_OFFSET
                osName = 206
                osAddress1 = 246
                osAddress2 = 277
                osCity = 308
                osState = 329
                osZipcode = 332
                osCountry = 345
                osPaymentMethod = 361
                osOtherReceipt = 382
                osOtherIndex = 384
                osPurchaseOrderNumber = 388
                osDateDue = 409
                osDiscountDate = 413
                osDiscountAmount = 417
                osTerms = 425
                osGoodThruDate = 465
                osNotePrintsAfterItems = 469
                osDropShip = 470
                osShipIndex = 471
                osShipToName = 475
                osShipToAddress1 = 515
                osShipToAddress2 = 546
                osShipToCity = 577
                osShipToState = 598
                osShipToZipcode = 601
                osShipToCountry = 614
                osReceiptNum = 630
                osShipVia = 651
                osQuoteNumber = 672
                osShipDate = 693
                osMemorizedID = NULL_OFFSET
                osMemorizedShipToIdx = NULL_OFFSET
                osMemorizedRemitToIdx = NULL_OFFSET
                osOrderNumber = 697
                osWaitingOnbill = 718
                osCustomerInvoiceNo = 719
                osPaymentDate = 740
                osCloseOrder = 744
                osElectronicPayment = NULL_OFFSET
                osDateSent = NULL_OFFSET
                osElectronicID = NULL_OFFSET
                osAccountDescription = NULL_OFFSET
                osNumOrderLines = 745
                osPaidOnInvoice = 747
                osAmountPaid = 755
                osPayPeriodEnd = 763
                osWeeksInPayPeriod = 767
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 2 with the width of each field
                osPayLevel = 769
                osNote = 929

                osTrxVoidedBy = 2930
                osJrnlTypeEx = 2934
                osCCName = 2938
                osCCAddress1 = 2978
                osCCAddress2 = 3009
                osCCCity = 3040
                osCCState = 3061
                osCCZipcode = 3064
                osCCCountry = 3077
                ' 3077 + 16 = 3093, straight after CCCountry.
                osCCEncryptedCard = 3093
                osCcStoredAcctRef = NULL_OFFSET
                osCreditCardMaskedNbr = NULL_OFFSET
                osCCExpirationDate = 3124
                osCCAuthorization = 3128
                osCCAuthStatus = 3135
                osCCComment = 3137
                osReceiptDate = 3266
                osCCAmountAuthorized = 3270
                ' 3270 + 8 = 3278, right after the 8-byte CCAmountAuthorized.
                osInternalNote = 3278

                ' StatementNote and PrintBeforeInvoiceReference first appear in the 10 layout.
                osStatementNote = NULL_OFFSET
                osPrintBeforeInvoiceReference = NULL_OFFSET
                osECommerceSale = NULL_OFFSET
                osECApprovalType = NULL_OFFSET

                osTC_DLState = NULL_OFFSET
                osTC_DLNumber = NULL_OFFSET
                osTC_CheckType = NULL_OFFSET
                osTC_BankRoutingNbr = NULL_OFFSET
                osTC_AccountNbr = NULL_OFFSET
                osTC_CheckNbr = NULL_OFFSET
                osTC_Email = NULL_OFFSET
                osTC_Phone = NULL_OFFSET

                ' The values 5638 and 5658 match the 10 layout. The 16 bytes from 5642 to 5658,
                ' which hold the GUID in 10, have no field here.
                osShipByDate = 5638
                osReturnAuthorization = 5658
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = NULL_OFFSET
                osDirDepCmpnyAcctNumb = NULL_OFFSET
                osDirDepCmpnyRtngNumb = NULL_OFFSET
                osDirDepDist = -10000
                osLastUpdateCounter = NULL_OFFSET
                osFromRegister = NULL_OFFSET
                osSuperRecordNumber = NULL_OFFSET
                osCustomerSONo = NULL_OFFSET
                osAppName = NULL_OFFSET
                osUPSShipmentRecNum = NULL_OFFSET
                osPayMethod = NULL_OFFSET
                osTimeStamp = NULL_OFFSET

            Else

                ' These are the layouts below 9. DepositDate and ReceiptNum have no place in them.
                osSubindex1 = 0
                osTrxNumber = 1
                osPeriod = 3
                osJournalID = 5
                osSubindex2 = 7
                osJournalEx = NULL_OFFSET
                osJournalCode = 8
                osIDIndex = 13
                osTrxDate = 30
                osGUID = NULL_OFFSET
                osNRecord = 34
                osDescription = 38
                osAmount = 69
                osReference = 77
                osPosted = 98
                osPrepayment = 99
                osPrintCheck = 100
                osBeginningBalance = 101
                osDateCleared = 102
                osSalesTaxCode = 106
                osRecurrenceIndex = 115
                osRecurrenceRate = 119
                osSalesRepIndex = NULL_OFFSET
                osHasPartner = 142
                osTrxIsReadonly = 143
                osReversed = 145
                osMemo = 146
                osDepositTicketID = 177
                osDepositDate = NULL_OFFSET
                osMainAccountIndex = NULL_OFFSET
                osName = 186
                osAddress1 = 217
                osAddress2 = 248
                osCity = 279
                osState = 300
                osZipcode = 303
                osCountry = 316
                osPaymentMethod = 332
                osOtherReceipt = 353
                osOtherIndex = 355
                osPurchaseOrderNumber = 359
                osDateDue = 380
                osDiscountDate = 384
                osDiscountAmount = 388
                osTerms = 396
                osGoodThruDate = 436
                osNotePrintsAfterItems = 440
                osDropShip = 441
                osShipIndex = 442
                osShipToName = 446
                osShipToAddress1 = 477
                osShipToAddress2 = 508
                osShipToCity = 539
                osShipToState = 560
                osShipToZipcode = 563
                osShipToCountry = 576
                osReceiptNum = NULL_OFFSET
                osShipVia = 592
                osQuoteNumber = 613
                osShipDate = 634
                osMemorizedID = NULL_OFFSET
                osMemorizedShipToIdx = NULL_OFFSET
                osMemorizedRemitToIdx = NULL_OFFSET
                osOrderNumber = 638
                osWaitingOnbill = 659
                osCustomerInvoiceNo = 660
                osPaymentDate = 681
                osCloseOrder = 685
                osElectronicPayment = NULL_OFFSET
                osDateSent = NULL_OFFSET
                osElectronicID = NULL_OFFSET
                osAccountDescription = NULL_OFFSET
                osNumOrderLines = 686
                osPaidOnInvoice = 688
                osAmountPaid = 696
                osPayPeriodEnd = 704
                osWeeksInPayPeriod = 708
                ' these are pointers into paylevel array NUM_PAY_LEVELS X 2 with the width of each field
                osPayLevel = 710
                osNote = 870

                osTrxVoidedBy = 2871
                osJrnlTypeEx = 2875
                ' The comparison is fractional: 8.02 and later get the credit-card block, while
                ' anything below keeps every card field at NULL_OFFSET.
                If ptVersion >= 8.02 Then
                    osCCName = 2879
                    osCCAddress1 = 2919
                    osCCAddress2 = 2950
                    osCCCity = 2981
                    osCCState = 3004
                    osCCZipcode = 3007
                    osCCCountry = 3020
                    osCCEncryptedCard = 3036
                    osCcStoredAcctRef = NULL_OFFSET
                    osCreditCardMaskedNbr = NULL_OFFSET
                    osCCExpirationDate = 3067
                    osCCAuthorization = 3071
                    osCCAuthStatus = 3078
                    osCCComment = 3080
                    osReceiptDate = 3209
                Else
                    ' Below 8.02 ReceiptDate goes with the card fields, so it is absent as well.
                    osCCName = NULL_OFFSET
                    osCCAddress1 = NULL_OFFSET
                    osCCAddress2 = NULL_OFFSET
                    osCCCity = NULL_OFFSET
                    osCCState = NULL_OFFSET
                    osCCZipcode = NULL_OFFSET
                    osCCCountry = NULL_OFFSET
                    osCCEncryptedCard = NULL_OFFSET
                    osCcStoredAcctRef = NULL_OFFSET
                    osCreditCardMaskedNbr = NULL_OFFSET
                    osCCExpirationDate = NULL_OFFSET
                    osCCAuthorization = NULL_OFFSET
                    osCCAuthStatus = NULL_OFFSET
                    osCCComment = NULL_OFFSET
                    osReceiptDate = NULL_OFFSET
                End If
                ' The authorized card amount and the internal note are absent in every layout
                ' below 9, whether or not the card block exists.
                osCCAmountAuthorized = NULL_OFFSET
                osInternalNote = NULL_OFFSET

                osStatementNote = NULL_OFFSET
                osPrintBeforeInvoiceReference = NULL_OFFSET
                osECommerceSale = NULL_OFFSET
                osECApprovalType = NULL_OFFSET

                osTC_DLState = NULL_OFFSET
                osTC_DLNumber = NULL_OFFSET
                osTC_CheckType = NULL_OFFSET
                osTC_BankRoutingNbr = NULL_OFFSET
                osTC_AccountNbr = NULL_OFFSET
                osTC_CheckNbr = NULL_OFFSET
                osTC_Email = NULL_OFFSET
                osTC_Phone = NULL_OFFSET

                osShipByDate = 5638
                osReturnAuthorization = 5658
                'direct deposit/ social security direct deposit fields
                osDirectDepositCheck = NULL_OFFSET
                osDirDepCmpnyAcctNumb = NULL_OFFSET
                osDirDepCmpnyRtngNumb = NULL_OFFSET
                osDirDepDist = -10000
                osLastUpdateCounter = NULL_OFFSET
                osFromRegister = NULL_OFFSET
                osSuperRecordNumber = NULL_OFFSET
                osCustomerSONo = NULL_OFFSET
                osAppName = NULL_OFFSET
                osUPSShipmentRecNum = NULL_OFFSET
                osPayMethod = NULL_OFFSET
                osTimeStamp = NULL_OFFSET

            End If

            ' These are the offsets of each field inside one direct-deposit slot, counted from the
            ' slot start. The lock flag is 4 bytes at 0, the transaction code 2 at 4, the account
            ' number 18 at 6, the routing number 10 at 24 and the GUID 16 at 34. The percentage,
            ' amount and allocation method follow.
            If ptVersion >= 13 Then
                osDDIsDDDistLocked = 0
                osDDTransactionCode = 4
                osDDAccountNumber = 6
                osDDRoutingNumber = 24
                osDDDrctDpstGUID = 34
                osDDAmtPctToDistribute = 50
                ' Slot fields up to the GUID keep the same offsets in every version. The changes
                ' start at the first amount-width field, the percentage at 50.
                If ptVersion >= 19 Then
                    osDDAmount = 70
                    osDDAllocationMethod = 90
                    osDDLength = 94
                Else
                    osDDAmount = 62
                    osDDAllocationMethod = 74
                    osDDLength = 78
                End If
            Else
                ' Below 13 the slot has the same first six offsets as from 13 on. Only the two
                ' amounts shrink to 8 bytes, giving 58, 66 and a 70-byte slot.
                osDDIsDDDistLocked = 0
                osDDTransactionCode = 4
                osDDAccountNumber = 6
                osDDRoutingNumber = 24
                osDDDrctDpstGUID = 34
                osDDAmtPctToDistribute = 50
                osDDAmount = 58
                osDDAllocationMethod = 66
                osDDLength = 70
            End If

            ' This is the width of one amount, used as the stride between pay levels. It must
            ' agree with the gaps between amount fields in each layout: from 19, PaidOnInvoice 808
            ' to AmountPaid 828 = 20; in 13 to 18, 794 to 806 = 12; below 13, 719 to 727 = 8.
            If ptVersion >= 19 Then
                osAmountLength = 20
            ElseIf ptVersion >= 13 Then
                osAmountLength = 12
            Else
                osAmountLength = 8
            End If
        End Sub

    End Class

End Namespace
