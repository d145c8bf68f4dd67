' Presents one journal-row record, held in a byte buffer chosen by an index, as typed COM-visible
' properties. Initialize stores that index, reads the version recorded in ThreadArray for it, and
' has SetVersionData pick the byte offset of every field for that version's layout. Each property
' then reads or writes at its offset through shared helpers such as GetInt32, PutAmount, GetString
' and GetBTDate, passing the stored index each time. Initialize must succeed before any property
' is used, because until then every offset is zero. ClearRecord resets the buffer, and
' NRecordBytes reports the record length that goes with the version.
Namespace AvaTax_for_Peachtree
''' <summary>
''' The three GUIDs passed to ComClass are the class, interface and event IDs that COM clients bind
''' to, so changing any of them breaks clients registered against the current IDs.
''' </summary>
<ComClass("8FBF0DFE-C03D-459a-AD35-94D00F200434", "A0B706B5-1B83-461c-AC96-38A136606C08", "8979A583-8770-4fc1-8142-DD339A04020F")> _
Public Class JrnlRow

    ''' <summary>
    ''' Buffer index passed as the first argument to every helper call. Initialize sets it even when
    ''' the value is negative and the call fails.
    ''' </summary>
    Private pbIndex As Short
    ''' <summary>
    ''' Version read once in Initialize. It selects the offset table in SetVersionData, the length
    ''' in NRecordBytes and how CostOfSalesTrx encodes true.
    ''' </summary>
    Private ptVersion As Double
    ''' <summary>
    ''' Each os field is a byte offset into the record for one property. SetVersionData fills them,
    ''' and they keep the Short default of 0 until it runs. A branch stores -1 for a field its
    ''' layout gives no position to.
    ''' </summary>
    Private osAccountIndex As Short
    Private osAmount As Short
    Private osAmountShipped As Short
    Private osCloseOrder As Short
    Private osCostIndex As Short
    Private osCostOfSalesTrx As Short
    Private osCustomerIndex As Short
    Private osDateCleared As Short
    Private osDescription As Short
    Private osEmployeeIndex As Short
    Private osExtension As Short
    Private osHasSerialNumbers As Short
    Private osInvoiceNumber As Short
    Private osIncludeInGL As Short
    Private osGUID As Short
    Private osItemIndex As Short
    Private osJobIndex As Short
    Private osJournalID As Short
    Private osJournalRowEx As Short
    Private osLaborBurdenPercent As Short
    Private osLastUpdateCounter As Short
    Private osLineNo As Short
    Private osLinkJournalRowEx As Short
    Private osLinkToOtherTrxIndex As Short
    Private osNRecord As Short
    Private osOrderLine As Short
    Private osOtherNRecord As Short
    Private osPayrollItemIndex As Short
    Private osPhaseIndex As Short
    Private osPOCreated As Short
    Private osQuantity As Short
    Private osQuantityOrdered As Short
    Private oSQuantityShipped As Short
    Private osRetainagePercent As Short
    Private osReimbursableExpense As Short
    Private osStockingQuantity As Short
    Private osStockingQuantityOrdered As Short
    Private osStockingQuantityShipped As Short
    Private osStockingUnitPrice As Short
    Private osTaxCode As Short
    Private osTaxType As Short
    Private osTrxDate As Short
    Private osTrxType As Short
    Private osUMGUID As Short
    Private osUnitPrice As Short
    Private osVendorIndex As Short


#Region "Methods"

    ''' <summary>
    ''' Binds this object to one buffer slot and builds the offset table for that slot's version.
    ''' Returns False only when the index is negative.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        pbIndex = pbNumber

        ' The check runs before the ThreadArray lookup, so a negative index never reaches the
        ' array. On that path ptVersion stays 0 and SetVersionData is not called, so every offset
        ' stays 0.
        If pbIndex < 0 Then Return False

        'Version
        ptVersion = ThreadArray(pbIndex).PeachtreeVersion

        ' Must follow the ptVersion assignment, since every branch inside it tests ptVersion.
        SetVersionData()

        Return True
    End Function

    ''' <summary>
    ''' Resets the record, then writes zero through PutAmount into each amount-style field. Those
    ''' fields therefore hold whatever PutAmount produces for 0, not whatever ClearBuffer left
    ''' behind. Always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        ClearBuffer(pbIndex)

        'Amount
        PutAmount(pbIndex, osAmount, 0)
        ' In layouts where one of these offsets is -1, the call is made with that -1 just like the
        ' others. Below version 10, Quantity and StockingQuantity share offset 106, so that spot
        ' is written twice.
        PutAmount(pbIndex, osStockingQuantity, 0)
        PutAmount(pbIndex, osStockingUnitPrice, 0)
        PutAmount(pbIndex, osExtension, 0)
        PutAmount(pbIndex, osAmountShipped, 0)
        PutAmount(pbIndex, osStockingQuantityOrdered, 0)
        PutAmount(pbIndex, osStockingQuantityShipped, 0)
        PutAmount(pbIndex, osQuantity, 0)
        PutAmount(pbIndex, osQuantityOrdered, 0)
        PutAmount(pbIndex, oSQuantityShipped, 0)
        PutAmount(pbIndex, osUnitPrice, 0)
        PutAmount(pbIndex, osRetainagePercent, 0)
        PutAmount(pbIndex, osLaborBurdenPercent, 0)

        Return 0
    End Function

#End Region


#Region "Properties"

    Public Property AccountIndex() As Integer
        Get
            ' Four-byte integer at offset 0 from version 11 on. Below 11 the offset is -1, because
            ' the layout begins at a later position.
            Return GetInt32(pbIndex, osAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osAccountIndex, Value)
        End Set
    End Property

    Public Property Amount() As Double
        Get
            Return GetAmount(pbIndex, osAmount)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osAmount, Value)
        End Set
    End Property

    Public Property AmountShipped() As Double
        Get
            Return GetAmount(pbIndex, osAmountShipped)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osAmountShipped, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored through the byte helpers. Below version 10 the offset is -1.
    ''' </summary>
    Public Property CloseOrder() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osCloseOrder)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osCloseOrder, Value)
        End Set
    End Property

    Public Property CostIndex() As Integer
        Get
            Return GetInt32(pbIndex, osCostIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osCostIndex, Value)
        End Set
    End Property

    Public Property CostOfSalesTrx() As Boolean
        Get
            ' Any nonzero stored value reads as True, so both the -1 and the 1 written by the
            ' setter come back True.
            If GetInt32(pbIndex, osCostOfSalesTrx) <> 0 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim byteValue As Integer

            ' True is written as -1 below version 14 and as 1 from version 14 on. For example,
            ' version 12 stores -1 and version 19 stores 1. False is always 0. The field spans
            ' four bytes in every layout, for example 45 to 49 in version 19.
            If Value Then
                If ptVersion < 14 Then
                    byteValue = -1
                Else
                    byteValue = 1
                End If
            Else
                byteValue = 0
            End If

            PutInt32(pbIndex, osCostOfSalesTrx, byteValue)
        End Set
    End Property

    Public Property CustomerIndex() As Integer
        Get
            Return GetInt32(pbIndex, osCustomerIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osCustomerIndex, Value)
        End Set
    End Property

    Public Property DateCleared() As Date
        Get
            ' Only layouts from version 11 on give this a position, for example 369 in version 11
            ' and 395 in version 19. The field is four bytes, since in version 19 Quantity starts
            ' at 399.
            Return GetBTDate(pbIndex, osDateCleared)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, osDateCleared, Value)
        End Set
    End Property

    Public Property Description() As String
        Get
            ' The length 161 matches the layout gap. In version 19, Description starts at 155 and
            ' 155 + 161 = 316, where CustomerIndex begins. The getter and the setter must pass the
            ' same length.
            Return GetString(pbIndex, osDescription, 161)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osDescription, Value, 161)
        End Set
    End Property

    Public Property EmployeeIndex() As Integer
        Get
            Return GetInt32(pbIndex, osEmployeeIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osEmployeeIndex, Value)
        End Set
    End Property

    Public Property Extension() As Double
        Get
            Return GetAmount(pbIndex, osExtension)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osExtension, Value)
        End Set
    End Property

    Public Property GUID() As String
        Get
            ' Sixteen bytes in the record, 328 to 344 in version 19, exchanged as a string by the
            ' GUID helpers. Absent below version 11.
            Return GetGUID(pbIndex, osGUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, osGUID, Value)
        End Set
    End Property

    Public Property HasSerialNumbers() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osHasSerialNumbers)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osHasSerialNumbers, Value)
        End Set
    End Property

    Public Property IncludeInGL() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osIncludeInGL)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osIncludeInGL, Value)
        End Set
    End Property

    Public Property InvoiceNumber() As String
        Get
            ' Width 21: in version 19, 374 + 21 = 395, where DateCleared starts. In the version 10
            ' layout the field runs to the end of the record, 361 + 21 = 382, which equals
            ' NRecordBytes for that version.
            Return GetString(pbIndex, osInvoiceNumber, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osInvoiceNumber, Value, 21)
        End Set
    End Property

    Public Property ItemIndex() As Integer
        Get
            Return GetInt32(pbIndex, osItemIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osItemIndex, Value)
        End Set
    End Property

    Public Property JobIndex() As Integer
        Get
            Return GetInt32(pbIndex, osJobIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osJobIndex, Value)
        End Set
    End Property

    Public Property JournalID() As Integer
        Get
            Return GetInt32(pbIndex, osJournalID)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osJournalID, Value)
        End Set
    End Property

    Public Property JournalRowEx() As Integer
        Get
            Return GetInt32(pbIndex, osJournalRowEx)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osJournalRowEx, Value)
        End Set
    End Property

    ''' <summary>
    ''' Pure lookup that never touches the buffer. The JournalID parameter shadows the JournalID
    ''' property, so the name comes from the argument, not from the record. Numbers outside 0 to 12
    ''' return an empty string.
    ''' </summary>
    Public ReadOnly Property JournalLongName(ByVal JournalID As Short) As String
        Get
            Select Case JournalID
                Case 0
                    Return "General Journal"
                Case 1
                    Return "Cash Receipts Journal"
                Case 2
                    Return "Cash Disbursements Journal"
                Case 3
                    Return "Sales Journal"
                Case 4
                    Return "Purchase Journal"
                Case 5
                    Return "Payroll Journal"
                Case 6
                    Return "Cost of Goods"
                Case 7
                    Return "Inventory Adjustment Journal"
                Case 8
                    Return "Assembly Adjustment Journal"
                Case 9
                    Return "<not used>"
                Case 10
                    Return "Purchase Order Journal"
                Case 11
                    Return "Sales Order Journal"
                Case 12
                    Return "Quote Journal"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    Public ReadOnly Property JournalShortName(ByVal JournalID As Short) As String
        Get
            ' Uses the same numbering as JournalLongName, so both properties must change together
            ' when a journal number is added or moved. Unknown numbers also give an empty string.
            Select Case JournalID
                Case 0
                    Return "GENJ"
                Case 1
                    Return "CRJ"
                Case 2
                    Return "CDJ"
                Case 3
                    Return "SJ"
                Case 4
                    Return "PJ"
                Case 5
                    Return "PRJ"
                Case 6
                    Return "COGS"
                Case 7
                    Return "INAJ"
                Case 8
                    Return "ASBY"
                Case 9
                    Return "UNJ"
                Case 10
                    Return "POJ"
                Case 11
                    Return "SOJ"
                Case 12
                    Return "QJ"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    Public Property LaborBurdenPercent() As Double
        Get
            Return GetAmount(pbIndex, osLaborBurdenPercent)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osLaborBurdenPercent, Value)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            Return GetInt32(pbIndex, osLastUpdateCounter)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osLastUpdateCounter, Value)
        End Set
    End Property

    Public Property LineNo() As Short
        Get
            ' Two-byte integer: in version 19 it sits at 8, with ItemIndex at 10.
            Return GetInt16(pbIndex, osLineNo)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osLineNo, Value)
        End Set
    End Property

    Public Property LinkJournalRowEx() As Integer
        Get
            Return GetInt32(pbIndex, osLinkJournalRowEx)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osLinkJournalRowEx, Value)
        End Set
    End Property

    Public Property LinkToOtherTrxIndex() As Short
        Get
            ' Two bytes, 30 to 32 in versions 14 and up, right before JournalID.
            Return GetInt16(pbIndex, osLinkToOtherTrxIndex)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osLinkToOtherTrxIndex, Value)
        End Set
    End Property

    Public Property NRecord() As Integer
        Get
            Return GetInt32(pbIndex, osNRecord)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osNRecord, Value)
        End Set
    End Property

    Public ReadOnly Property NRecordBytes() As Long
        Get
            ' Record length for each version. It equals the end of the last field that version
            ' places. In version 19, LastUpdateCounter at 509 plus 4 bytes gives 513. In version
            ' 14, 457 + 4 = 461. In version 13, LaborBurdenPercent at 479 plus 12 bytes gives 491.
            ' In version 11, DateCleared at 369 + 4 = 373. Below version 10, InvoiceNumber at 360
            ' + 21 = 381.
            If ptVersion < 10 Then
                Return 381
            ElseIf ptVersion < 11 Then
                Return 382
            ElseIf ptVersion < 11.5 Then
                Return 373
            ElseIf ptVersion < 12 Then
                Return 421
            ElseIf ptVersion < 13 Then
                Return 423
            ElseIf ptVersion < 14 Then
                Return 491
            ElseIf ptVersion < 19 Then
                Return 461
            Else
                Return 513
            End If
        End Get
    End Property

    Public Property OrderLine() As Short
        Get
            Return GetInt16(pbIndex, osOrderLine)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osOrderLine, Value)
        End Set
    End Property

    Public Property OtherNRecord() As Integer
        Get
            Return GetInt32(pbIndex, osOtherNRecord)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osOtherNRecord, Value)
        End Set
    End Property

    Public Property PayrollItemIndex() As Short
        Get
            Return GetInt16(pbIndex, osPayrollItemIndex)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osPayrollItemIndex, Value)
        End Set
    End Property

    Public Property PhaseIndex() As Integer
        Get
            Return GetInt32(pbIndex, osPhaseIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osPhaseIndex, Value)
        End Set
    End Property

    Public Property POCreated() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osPOCreated)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osPOCreated, Value)
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Return GetAmount(pbIndex, osQuantity)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osQuantity, Value)
        End Set
    End Property

    Public Property QuantityOrdered() As Double
        Get
            Return GetAmount(pbIndex, osQuantityOrdered)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osQuantityOrdered, Value)
        End Set
    End Property

    Public Property QuantityShipped() As Double
        Get
            ' The field name differs from the others only in letter case, which Visual Basic
            ' ignores. It is the same field cleared in ClearRecord.
            Return GetAmount(pbIndex, oSQuantityShipped)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, oSQuantityShipped, Value)
        End Set
    End Property

    ''' <summary>
    ''' Raw byte access at any position, bypassing the offset table, for fields no property covers.
    ''' CShort raises an OverflowException when Index is outside the Short range.
    ''' </summary>
    Public Property RecordByte(ByVal Index As Integer) As Byte
        Get
            Return GetByte(pbIndex, CShort(Index))
        End Get
        Set(ByVal Value As Byte)
            PutByte(pbIndex, CShort(Index), Value)
        End Set

    End Property

    Public Property ReimbursableExpense() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osReimbursableExpense)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osReimbursableExpense, Value)
        End Set
    End Property

    Public Property RetainagePercent() As Double
        Get
            Return GetAmount(pbIndex, osRetainagePercent)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osRetainagePercent, Value)
        End Set
    End Property

    Public Property StockingQuantity() As Double
        Get
            Return GetAmount(pbIndex, osStockingQuantity)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osStockingQuantity, Value)
        End Set
    End Property

    Public Property StockingQuantityOrdered() As Double
        Get
            Return GetAmount(pbIndex, osStockingQuantityOrdered)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osStockingQuantityOrdered, Value)
        End Set
    End Property

    Public Property StockingQuantityShipped() As Double
        Get
            Return GetAmount(pbIndex, osStockingQuantityShipped)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osStockingQuantityShipped, Value)
        End Set
    End Property

    Public Property StockingUnitPrice() As Double
        Get
            Return GetAmount(pbIndex, osStockingUnitPrice)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osStockingUnitPrice, Value)
        End Set
    End Property

    Public Property TaxCode() As String
        Get
            ' Width 9: in version 19, TaxCode starts at 361 and TaxType at 370.
            Return GetString(pbIndex, osTaxCode, 9)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osTaxCode, Value, 9)
        End Set
    End Property

    Public Property TaxType() As Short
        Get
            Return GetInt16(pbIndex, osTaxType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osTaxType, Value)
        End Set
    End Property

    Public Property TrxDate() As Date
        Get
            ' Four-byte date read and written by the BT date helpers, for example 36 to 40 in
            ' version 14 and up.
            Return GetBTDate(pbIndex, osTrxDate)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, osTrxDate, Value)
        End Set
    End Property

    Public Property TrxType() As Integer
        Get
            Return GetInt32(pbIndex, osTrxType)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osTrxType, Value)
        End Set
    End Property

    Public Property UMGUID() As String
        Get
            ' Same 16-byte layout as GUID, placed right after it, for example 344 after 328 in
            ' version 19. Only layouts from 11.5 on place it.
            Return GetGUID(pbIndex, osUMGUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, osUMGUID, Value)
        End Set
    End Property

    Public Property UnitPrice() As Double
        Get
            Return GetAmount(pbIndex, osUnitPrice)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osUnitPrice, Value)
        End Set
    End Property

    Public Property VendorIndex() As Integer
        Get
            Return GetInt32(pbIndex, osVendorIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osVendorIndex, Value)
        End Set
    End Property

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Builds the offset table by testing ptVersion from the newest layout down, so the first
    ''' matching branch wins. A version of 20 takes the first branch, and 10.5 takes the version 10
    ''' branch. The RowEx fields are handled after the chain for every version below 19.
    ''' </summary>
    Private Sub SetVersionData()
        ' In this layout the amount-style fields are spaced 20 bytes apart, 53, 73, 93 and so on.
        ' Lower layouts use 12 or 8.
        If ptVersion >= 19 Then
            osAccountIndex = 0
            osNRecord = 4
            osLineNo = 8
            osItemIndex = 10
            osJobIndex = 14
            osPhaseIndex = 18
            osCostIndex = 22
            osOtherNRecord = 26
            osLinkToOtherTrxIndex = 30
            osJournalID = 32
            osTrxDate = 36
            osCloseOrder = 40
            osIncludeInGL = 41
            osCostOfSalesTrx = 45
            osTrxType = 49
            osAmount = 53
            osStockingQuantity = 73
            osStockingUnitPrice = 93
            osExtension = 113
            osAmountShipped = 133
            ' This layout gives no position to the stocking shipped and ordered quantities or to
            ' QuantityOrdered. The same offsets are later reused by other fields.
            osStockingQuantityShipped = -1
            osStockingQuantityOrdered = -1
            osOrderLine = 153
            osDescription = 155
            osCustomerIndex = 316
            osVendorIndex = 320
            osEmployeeIndex = 324
            osGUID = 328
            osUMGUID = 344
            osReimbursableExpense = 360
            osTaxCode = 361
            osTaxType = 370
            osPayrollItemIndex = 372
            osInvoiceNumber = 374
            osDateCleared = 395
            osQuantity = 399
            osQuantityOrdered = -1
            oSQuantityShipped = 419
            osUnitPrice = 439
            osPOCreated = 459
            osHasSerialNumbers = 460
            osRetainagePercent = 461
            osLaborBurdenPercent = 481
            osJournalRowEx = 501
            osLinkJournalRowEx = 505
            osLastUpdateCounter = 509
        ElseIf ptVersion >= 14 Then
            osAccountIndex = 0
            osNRecord = 4
            osLineNo = 8
            osItemIndex = 10
            osJobIndex = 14
            osPhaseIndex = 18
            osCostIndex = 22
            osOtherNRecord = 26
            osLinkToOtherTrxIndex = 30
            osJournalID = 32
            osTrxDate = 36
            osCloseOrder = 40
            osIncludeInGL = 41
            osCostOfSalesTrx = 45
            osTrxType = 49
            osAmount = 53
            osStockingQuantity = 65
            osStockingUnitPrice = 77
            osExtension = 89
            osAmountShipped = 101
            osStockingQuantityShipped = 113
            osStockingQuantityOrdered = 125
            osOrderLine = 137
            osDescription = 139
            osCustomerIndex = 300
            osVendorIndex = 304
            osEmployeeIndex = 308
            osGUID = 312
            osUMGUID = 328
            osReimbursableExpense = 344
            osTaxCode = 345
            osTaxType = 354
            osPayrollItemIndex = 356
            osInvoiceNumber = 358
            osDateCleared = 379
            osQuantity = 383
            osQuantityOrdered = 395
            oSQuantityShipped = 407
            osUnitPrice = 419
            osPOCreated = 431
            osHasSerialNumbers = 432
            osRetainagePercent = 433
            osLaborBurdenPercent = 445
            osLastUpdateCounter = 457
        ElseIf ptVersion = 13 Then
            osAccountIndex = 0
            osNRecord = 4
            osLineNo = 8
            osItemIndex = 10
            osJobIndex = 14
            ' PhaseIndex and CostIndex are unplaced before version 14. Fields from OtherNRecord on
            ' start 34 bytes later than in version 14, at 60 instead of 26.
            osPhaseIndex = -1   'NA
            osCostIndex = -1    'NA
            osOtherNRecord = 60
            osLinkToOtherTrxIndex = 64
            osJournalID = 66
            osTrxDate = 70
            osCloseOrder = 74
            osIncludeInGL = 75
            osCostOfSalesTrx = 79
            osTrxType = 83
            osAmount = 87
            osStockingQuantity = 99
            osStockingUnitPrice = 111
            osExtension = 123
            osAmountShipped = 135
            osStockingQuantityShipped = 147
            osStockingQuantityOrdered = 159
            osOrderLine = 171
            osDescription = 173
            osCustomerIndex = 334
            osVendorIndex = 338
            osEmployeeIndex = 342
            osGUID = 346
            osUMGUID = 362
            osReimbursableExpense = 378
            osTaxCode = 379
            osTaxType = 388
            osPayrollItemIndex = 390
            osInvoiceNumber = 392
            osDateCleared = 413
            osQuantity = 417
            osQuantityOrdered = 429
            oSQuantityShipped = 441
            osUnitPrice = 453
            osPOCreated = 465
            osHasSerialNumbers = 466
            osRetainagePercent = 467
            osLaborBurdenPercent = 479
            osLastUpdateCounter = -1
        ElseIf ptVersion >= 11.5 Then
            osAccountIndex = 0
            osNRecord = 4
            osLineNo = 8
            osItemIndex = 10
            osJobIndex = 14
            osPhaseIndex = -1
            osCostIndex = -1
            osOtherNRecord = 60
            osLinkToOtherTrxIndex = 64
            osJournalID = 66
            osTrxDate = 70
            osCloseOrder = 74
            osIncludeInGL = 75
            osCostOfSalesTrx = 79
            osTrxType = 83
            osAmount = 87
            osStockingQuantity = 95
            osStockingUnitPrice = 103
            osExtension = 111
            osAmountShipped = 119
            osStockingQuantityShipped = 127
            osStockingQuantityOrdered = 135
            osOrderLine = 143
            osDescription = 145
            osCustomerIndex = 306
            osVendorIndex = 310
            osEmployeeIndex = 314
            osGUID = 318
            osUMGUID = 334
            osReimbursableExpense = 350
            osTaxCode = 351
            osTaxType = 360
            osPayrollItemIndex = 362
            osInvoiceNumber = 364
            osDateCleared = 385
            osQuantity = 389
            osQuantityOrdered = 397
            oSQuantityShipped = 405
            osUnitPrice = 413
            osPOCreated = 421
            ' HasSerialNumbers is the only field split inside this branch. Version 12 and up put
            ' it at 422, right after POCreated, while 11.5 leaves it unplaced.
            If ptVersion >= 12 Then osHasSerialNumbers = 422 Else osHasSerialNumbers = -1
            osRetainagePercent = -1
            osLaborBurdenPercent = -1
            osLastUpdateCounter = -1
        ElseIf ptVersion >= 11 Then
            osAccountIndex = 0
            osNRecord = 4
            osLineNo = 8
            osItemIndex = 10
            osJobIndex = 14
            osPhaseIndex = -1
            osCostIndex = -1
            osOtherNRecord = 60
            osLinkToOtherTrxIndex = 64
            osJournalID = 66
            osTrxDate = 70
            osCloseOrder = 74
            osIncludeInGL = 75
            osCostOfSalesTrx = 79
            osTrxType = 83
            osAmount = 87
            osStockingQuantity = 95
            osStockingUnitPrice = 103
            osExtension = 111
            osAmountShipped = 119
            osStockingQuantityShipped = 127
            osStockingQuantityOrdered = 135
            osOrderLine = 143
            osDescription = 145
            osCustomerIndex = 306
            osVendorIndex = 310
            osEmployeeIndex = 314
            osGUID = 318
            osUMGUID = -1
            osReimbursableExpense = 334
            osTaxCode = 335
            osTaxType = 344
            osPayrollItemIndex = 346
            osInvoiceNumber = 348
            osDateCleared = 369
            osQuantity = -1
            osQuantityOrdered = -1
            oSQuantityShipped = -1
            osUnitPrice = -1
            osPOCreated = -1
            osHasSerialNumbers = -1
            osRetainagePercent = -1
            osLaborBurdenPercent = -1
            osLastUpdateCounter = -1
        ElseIf ptVersion >= 10 Then
            osAccountIndex = -1
            osNRecord = 16
            osLineNo = 20
            osItemIndex = 22
            osJobIndex = 26
            osPhaseIndex = -1
            osCostIndex = -1
            osOtherNRecord = 72
            osLinkToOtherTrxIndex = 76
            osJournalID = 78
            osTrxDate = 82
            osCloseOrder = 86
            osIncludeInGL = 87
            osCostOfSalesTrx = 91
            osTrxType = 95
            osAmount = 99
            osStockingQuantity = 107
            osStockingUnitPrice = 115
            osExtension = 123
            osAmountShipped = 131
            osStockingQuantityShipped = 139
            osStockingQuantityOrdered = 147
            osOrderLine = 155
            osDescription = 157
            osCustomerIndex = 318
            osVendorIndex = 322
            osEmployeeIndex = 326
            osGUID = -1
            osUMGUID = -1
            osReimbursableExpense = 347
            osTaxCode = 348
            osTaxType = 357
            osPayrollItemIndex = 359
            osInvoiceNumber = 361
            osDateCleared = -1
            osQuantity = -1
            osQuantityOrdered = -1
            oSQuantityShipped = -1
            osUnitPrice = -1
            osPOCreated = -1
            osHasSerialNumbers = -1
            osRetainagePercent = -1
            osLaborBurdenPercent = -1
            osLastUpdateCounter = -1
        Else
            osAccountIndex = -1
            osNRecord = 16
            osLineNo = 20
            osItemIndex = 22
            osJobIndex = 26
            osPhaseIndex = -1
            osCostIndex = -1
            osOtherNRecord = 72
            osLinkToOtherTrxIndex = 76
            osJournalID = 78
            osTrxDate = 82
            osCloseOrder = -1
            osIncludeInGL = 86
            osCostOfSalesTrx = 90
            osTrxType = 94
            osAmount = 98
            osStockingQuantity = 106
            osStockingUnitPrice = -1
            osExtension = 122
            osAmountShipped = 130
            osStockingQuantityShipped = -1
            osStockingQuantityOrdered = -1
            osOrderLine = 154
            osDescription = 156
            osCustomerIndex = 317
            osVendorIndex = 321
            osEmployeeIndex = -1
            osGUID = -1
            osUMGUID = -1
            osReimbursableExpense = 346
            osTaxCode = 347
            osTaxType = 356
            osPayrollItemIndex = 358
            osInvoiceNumber = 360
            osDateCleared = -1
            ' Quantity shares offset 106 with StockingQuantity here, so writing either property
            ' changes the value the other reads.
            osQuantity = 106
            osQuantityOrdered = 146
            oSQuantityShipped = 138
            osUnitPrice = 114
            osPOCreated = -1
            osHasSerialNumbers = -1
            osRetainagePercent = -1
            osLaborBurdenPercent = -1
            osLastUpdateCounter = -1
        End If

        ' Only the version 19 branch places JournalRowEx and LinkJournalRowEx, at 501 and 505.
        ' Setting them here once covers every lower branch, none of which assigns them.
        If ptVersion < 19 Then
            osJournalRowEx = -1
            osLinkJournalRowEx = -1
        End If
    End Sub

#End Region

End Class
End Namespace
