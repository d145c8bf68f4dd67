' GeneralData reads and writes the fields of one general-data record that sits in a shared port
' buffer, picked out by a buffer index. Initialize has to be called first. It stores the buffer
' index, reads the Peachtree version for that buffer from ThreadArray, and has SetVersionData fill
' every o* field with that version's byte offset. Each property then passes pbIndex and an offset
' to a typed buffer helper (Int16, Int32, fixed-length string, date, boolean byte or GUID). Array
' properties first keep their index inside a fixed range with LimitRange and then add index times
' element width to the base offset. ClearRecord clears the whole buffer.
Namespace AvaTax_for_Peachtree
<Global.Microsoft.VisualBasic.ComClass("5E798DB5-E851-4437-A45D-CA23513AFC6F", "2AC9EE46-6573-48ef-89C4-E4F512950259", "D369960B-014E-4d1c-A195-B9797AD851B1")> _
Public Class GeneralData

#Region "Member Variables"
    ''' <summary>
    ''' Set only by Initialize and passed to every buffer helper call. A negative value makes
    ''' Initialize return False.
    ''' </summary>
    Dim pbIndex As Short ' Port Buffer index
    ''' <summary>
    ''' Compared against 11, 14 and 16 both to choose the offset table and to decide how some
    ''' properties behave. It stays 0 until Initialize succeeds.
    ''' </summary>
    Dim ptVersion As Double ' Peachtree version

    '----------- version specific locations
    Dim oAccountSegment As Short
    ''' <summary>
    ''' Each o* field is a byte offset into the record, counted from its start, and is assigned only
    ''' in SetVersionData. For a version whose layout lacks a field, the field holds
    ''' MethodNotSupported or MethodNotYetSupported rather than a real offset.
    ''' </summary>
    Dim oArchDatelastPurge As Short
    Dim oBankRecAccountIndex As Short
    Dim oBatchEntryCount As Short
    Dim oBatchFlag As Short
    Dim oBBEquityAccountIndex As Short
    Dim oCalendarYear As Short
    Dim oCashAccountIndex As Short
    Dim oContainsInvCostItems As Short
    Dim oCurrentPeriod As Short
    Dim oDateLastPurge As Short
    Dim oGLNeedsPrint1 As Short
    Dim oGUID As Short
    Dim oHasPurgedTrx As Short
    Dim oIndex As Short
    Dim oJrnlNeedsPrint As Short
    Dim oJrnlsPreserved As Short
    Dim oLastAcntCashAcntRegIndex As Short
    Dim oLastActRecAccntIndex As Short
    Dim oLastUpdateCounter As Short
    Dim oLastPostOrderNumber As Short
    Dim oLastRecurNum As Short
    Dim oNumberOfPeriods As Short
    Dim oOldestPO As Short
    Dim oOldestQuote As Short
    Dim oOldestUnpostedTrx As Short
    Dim oPeriods As Short
    Dim oPriorPeriod As Short
    Dim oRegisterFilter As Short
    Dim oRoundingAccountIndex As Short
    Dim oRunBatchCosting As Short
    Dim oSortType As Short
    Dim oTen99UnprintedNextYear As Short
    Dim oTen99UnprintedThisYear As Short
    Dim oVersion As Short
    Dim oW2UnprintedNextYear As Short
    Dim oW2UnprintedThisYear As Short
    Dim oYearlyGLPrintedNextYear As Short
    Dim oYearlyGLPrintedThisYear As Short

    '----------- version specific locations for the array in AccountSegment
    Dim oAccountSegmentLength As Short
    ''' <summary>
    ''' These offsets are relative to the start of one AccountSegment element, and
    ''' oAccountSegmentSize is the stride between elements. From version 11 on each element is 17
    ''' bytes: length at +0, description at +4 and separator at +15.
    ''' </summary>
    Dim oAccountSegmentDescription As Short
    Dim oAccountSegmentSeparator As Short
    Dim oAccountSegmentSize As Short
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Must run before any property is used, because every offset is read from fields it sets up.
    ''' If pbNumber is negative the version and offsets are left unset and it returns False.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean
        pbIndex = pbNumber
        If pbIndex < 0 Then
            Initialize = False
        Else
            ' Get the Peachtree version from the Thread Array
            ptVersion = ThreadArray(pbIndex).PeachtreeVersion
            SetVersionData()
            Initialize = True
        End If
    End Function
#End Region

    ''' <summary>
    ''' Clears the entire buffer for this pbIndex, not one field, and always returns 0.
    ''' </summary>
    Public Function ClearRecord() As Short
        Call ClearBuffer(pbIndex)
        ClearRecord = 0
    End Function

#Region "Property Procedures"
    ' A 1 based array that contains information that pertains to each account level
    ' 1 = Account
    ' 2 = 1st sub-account
    ' 3 = 2nd sub-account
    ' 4 = 3rd sub-account
    ' 5 = 4th sub-account
    Public Property AccountSegmentDescription(ByVal Index As Short) As String
        Get
            'Sample:
            '021 1 | 1100 | Cash | . | 999 999 011 060 000 AR
            '021 2 | 2101 | Opera| . | 999 999 011 012 000 CL
            '022 3 | 2102 | Sales| - | 999 999 011 060 009 CL
            '025 4 | 9988 |
            '028 5 | 9999 |

            If ptVersion < 11 Then
                ' Versions before 11 have no account segment array, so the getter returns an empty
                ' string without touching the buffer.
                AccountSegmentDescription = "".ToString
                Exit Property
            End If

            Dim LocalIndex As Short, Offset As Short
            ' Levels are 1 based here, unlike the 0-based module arrays below, and LimitRange
            ' keeps the level inside 1..5.
            LocalIndex = LimitRange(1, 5, Index)

            ' Worked example for version 16 and level 3: &H242 + (2 * 17) + 4 = 578 + 34 + 4 = 616
            ' (&H268).
            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentDescription
            ' Eleven bytes are read, which fills the gap from +4 up to the separator at +15
            ' exactly.
            AccountSegmentDescription = GetString(pbIndex, Offset, 11)
        End Get
        Set(ByVal Value As String)
            ' Should not change data on older versions of Peachtree
            If ptVersion < 11 Then
                Exit Property
            End If

            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(1, 5, Index)
            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentDescription
            ' At most 11 bytes are written, so a longer value cannot overrun into the separator
            ' field.
            PutString(pbIndex, Offset, Value, 11)
        End Set
    End Property
    ''' <summary>
    ''' Holds the length of one account level as an Int32 at the start of each 17-byte element.
    ''' </summary>
    Public Property AccountSegmentLength(ByVal Index As Short) As Integer
        Get
            Dim LocalIndex As Short, Offset As Short
            ' Here the index is limited before the version check, whereas the description and
            ' separator properties check the version first. The result is the same either way,
            ' because pre-11 versions exit before the offset is used.
            LocalIndex = LimitRange(1, 5, Index)

            If ptVersion < 11 Then
                AccountSegmentLength = 0
                Exit Property
            End If

            ' Worked example for version 16 and level 1: &H242 + 0 + 0 = 578, so level 1's length
            ' is the first four bytes of the segment array.
            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentLength
            AccountSegmentLength = GetInt32(pbIndex, Offset)
        End Get
        Set(ByVal Value As Integer)
            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(1, 5, Index)

            If ptVersion < 11 Then
                Exit Property
            End If

            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentLength
            PutInt32(pbIndex, Offset, Value)
        End Set
    End Property
    Public Property AccountSegmentSeparator(ByVal Index As Short) As String
        Get

            ' Should not change data on older versions of Peachtree
            If ptVersion < 11 Then
                AccountSegmentSeparator = "".ToString
                Exit Property
            End If

            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(1, 5, Index)
            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentSeparator
            ' Two bytes starting at +15 end at +17, the element stride, so the separator is the
            ' last field of each element.
            AccountSegmentSeparator = GetString(pbIndex, Offset, 2)
        End Get
        Set(ByVal Value As String)

            ' Should not change data on older versions of Peachtree
            If ptVersion < 11 Then
                Exit Property
            End If

            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(1, 5, Index)
            Offset = oAccountSegment + ((LocalIndex - 1) * oAccountSegmentSize) + oAccountSegmentSeparator
            ' The write is capped at 2 bytes so it stays inside the current element.
            PutString(pbIndex, Offset, Value, 2)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a 4-byte Int32. In the version 16 layout it spans &amp;H229..&amp;H22C, just
    ''' before ContainsInvCostItems at &amp;H22D.
    ''' </summary>
    Public Property BankRecAccountIndex() As Integer
        Get
            BankRecAccountIndex = GetInt32(pbIndex, oBankRecAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oBankRecAccountIndex, Value)
        End Set
    End Property

    ' An array giving the number of batch entries for each batch type,
    ' where 0 = General Journal, 1 = Sales/Invoices, 3 = Cash Receipts,
    ' 7 = Payroll Checks, 9 = Inventory Adjustments, etc.
    Public Property BatchEntryCount(ByVal Index As Short) As Short
        Get
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            ' Each batch type takes 2 bytes, and indexes 0..14 give 15 entries (30 bytes). For
            ' version 16 that is &H26 + 30 = &H44, which is where YearlyGLPrintedThisYear begins.
            BatchEntryCount = GetInt16(pbIndex, oBatchEntryCount + (LocalIndex * 2))
        End Get
        Set(ByVal Value As Short)
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            PutInt16(pbIndex, oBatchEntryCount + (LocalIndex * 2), Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds one flag byte per batch type, using the same 0..14 indexing as BatchEntryCount.
    ''' </summary>
    Public Property BatchFlag(ByVal Index As Short) As Boolean
        Get
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            ' There is one byte per index, so in version 16 the 15 flags run from &H50 to &H5E and
            ' JrnlsPreserved follows at &H5F.
            BatchFlag = GetBooleanFromByte(pbIndex, oBatchFlag + LocalIndex)
        End Get
        Set(ByVal Value As Boolean)
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            PutBooleanToByte(pbIndex, oBatchFlag + LocalIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' Before version 11 this offset is MethodNotYetSupported, as it also is for CashAccountIndex,
    ''' RegisterFilter, SortType, LastAcntCashAcntRegIndex and RoundingAccountIndex.
    ''' </summary>
    Public Property BBEquityAccountIndex() As Integer
        Get
            BBEquityAccountIndex = GetInt32(pbIndex, oBBEquityAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oBBEquityAccountIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a 2-byte Int16.
    ''' </summary>
    Public Property CalendarYear() As Short
        Get
            CalendarYear = GetInt16(pbIndex, oCalendarYear)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oCalendarYear, Value)
        End Set
    End Property

    Public Property CashAccountIndex() As Integer
        Get
            CashAccountIndex = GetInt32(pbIndex, oCashAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oCashAccountIndex, Value)
        End Set
    End Property

    ' This is set to 1 once the System Constants < Processing Options < Project/Job Costing
    ' has been turned on and a cost or revenue item (or a subitem) has been added to the item file.
    ' When the flag is on, you can't remove the cost and revenue item designations, and you cannot delete
    ' the project-specific data from the item file.
    Public Property ContainsInvCostItems() As Boolean
        Get
            ' Reads a single byte through GetBooleanFromByte, so only one byte of the record is
            ' involved.
            ContainsInvCostItems = GetBooleanFromByte(pbIndex, oContainsInvCostItems)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oContainsInvCostItems, Value)
        End Set
    End Property

    Public Property CurrentPeriod() As Short
        Get
            CurrentPeriod = GetInt16(pbIndex, oCurrentPeriod)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oCurrentPeriod, Value)
        End Set
    End Property

    Public Property DateLastPurge() As Date
        Get
            ' Each date field takes 4 bytes in the layouts. In version 16 DateLastPurge runs
            ' &H22E..&H231 and BBEquityAccountIndex starts at &H232.
            DateLastPurge = GetBTDate(pbIndex, oDateLastPurge)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, oDateLastPurge, Value)
        End Set
    End Property

    Public Property GLNeedsPrint1() As String
        Get
            ' Six characters, the same width as each JrnlNeedsPrint entry. In version 16 it sits
            ' directly after that 15-entry array: &H1B0 + 15 * 6 = &H20A.
            GLNeedsPrint1 = GetString(pbIndex, oGLNeedsPrint1, 6)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, oGLNeedsPrint1, Value, 6)
        End Set
    End Property

    Public Property GUID() As String
        Get
            ' The GUID takes 16 bytes (&H2..&H11 from version 14 on). Older layouts set oGUID to
            ' MethodNotYetSupported.
            GUID = GetGUID(pbIndex, oGUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, oGUID, Value)
        End Set
    End Property

    ' A boolean value used to indicate whether a module contains data from
    ' a period that was lost by the purge process.
    Public Property HasPurgedTrx(ByVal Index As Short) As Boolean
        Get
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            ' Only the version 16 table has a real offset for this array. There its 15 bytes run
            ' &H297 + 15 = &H2A6, where oArchDatelastPurge begins. Versions 11 through 15 set it
            ' to MethodNotSupported.
            HasPurgedTrx = GetBooleanFromByte(pbIndex, oHasPurgedTrx + LocalIndex)
        End Get
        Set(ByVal Value As Boolean)
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            PutBooleanToByte(pbIndex, oHasPurgedTrx + LocalIndex, Value)
        End Set
    End Property

    ' An array containing the numbers (strings with no padded spaces)
    ' of all the journals that need to be printed for a module,
    ' where 0 = General Journal, 1 = Sales/Invoices, 3 = Cash Receipts,
    ' 7 = Payroll Checks, 9 = Inventory Adjustments, etc.
    '
    ' The (Index) parameter is (0 to 14),  0..n reflect the Peachtree modules,
    ' See list above.
    Public Property JrnlNeedsPrint(ByVal Index As Short) As String
        Get
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            ' Each module slot is 6 bytes. Worked example for version 16 and index 3: &H1B0 + 18 =
            ' &H1C2.
            JrnlNeedsPrint = GetString(pbIndex, oJrnlNeedsPrint + (LocalIndex * 6), 6)
        End Get
        Set(ByVal Value As String)
            Dim LocalIndex As Short
            LocalIndex = LimitRange(0, 14, Index)
            ' Writes are capped at 6 bytes so they cannot spill into the next module's slot.
            PutString(pbIndex, oJrnlNeedsPrint + (LocalIndex * 6), Value, 6)
        End Set
    End Property

    Public Property JrnlsPreserved() As Boolean
        Get
            ' Reads a single flag byte that follows the BatchFlag array.
            JrnlsPreserved = GetBooleanFromByte(pbIndex, oJrnlsPreserved)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oJrnlsPreserved, Value)
        End Set
    End Property

    Public Property LastAcntCashAcntRegIndex() As Integer
        Get
            LastAcntCashAcntRegIndex = GetInt32(pbIndex, oLastAcntCashAcntRegIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oLastAcntCashAcntRegIndex, Value)
        End Set
    End Property

    Public Property LastActRecAccntIndex() As Integer
        Get
            LastActRecAccntIndex = GetInt32(pbIndex, oLastActRecAccntIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oLastActRecAccntIndex, Value)
        End Set
    End Property

    Public Property LastUpdateCounter() As Integer
        Get
            ' Exists only from version 14 on, as a 4-byte Int32 at &H12. Earlier layouts set the
            ' offset to MethodNotYetSupported.
            LastUpdateCounter = GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oLastUpdateCounter, Value)
        End Set
    End Property

    Public Property LastPostOrderNumber() As Integer
        Get
            LastPostOrderNumber = GetInt32(pbIndex, oLastPostOrderNumber)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oLastPostOrderNumber, Value)
        End Set
    End Property

    Public Property LastRecurNum() As Integer
        Get
            LastRecurNum = GetInt32(pbIndex, oLastRecurNum)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oLastRecurNum, Value)
        End Set
    End Property

    Public Property NumberOfPeriods() As Short
        Get
            ' Stored as an Int16. It is read as a plain value and is not used to limit the period
            ' index in PeriodStartDate or PeriodEndDate.
            NumberOfPeriods = GetInt16(pbIndex, oNumberOfPeriods)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oNumberOfPeriods, Value)
        End Set
    End Property

    Public Property OldestPO() As Date
        Get
            ' The three Oldest* dates sit 4 bytes apart in every layout, for example &H218, &H21C
            ' and &H220 in version 16.
            OldestPO = GetBTDate(pbIndex, oOldestPO)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, oOldestPO, Value)
        End Set
    End Property

    Public Property OldestQuote() As Date
        Get
            OldestQuote = GetBTDate(pbIndex, oOldestQuote)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, oOldestQuote, Value)
        End Set
    End Property

    Public Property OldestUnpostedTrx() As Date
        Get
            OldestUnpostedTrx = GetBTDate(pbIndex, oOldestUnpostedTrx)
        End Get
        Set(ByVal Value As Date)
            PutBTDate(pbIndex, oOldestUnpostedTrx, Value)
        End Set
    End Property

    Public Property PeriodEndDate(ByVal Index As Short) As Date
        Get
            Dim LocalIndex As Short, Offset As Short
            ' The period table has 42 slots (0..41) of 8 bytes each. In version 16, &H60 + 42 * 8
            ' = &H1B0, which is where JrnlNeedsPrint starts.
            LocalIndex = LimitRange(0, 41, Index)
            Offset = oPeriods + (LocalIndex * 8)
            ' The end date is the second 4-byte half of the slot. Worked example for index 2 in
            ' version 16: &H60 + 16 = &H70 for the start date and &H74 for the end date.
            PeriodEndDate = GetBTDate(pbIndex, Offset + 4)
        End Get
        Set(ByVal Value As Date)
            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(0, 41, Index)
            Offset = oPeriods + (LocalIndex * 8)
            PutBTDate(pbIndex, Offset + 4, Value)
        End Set
    End Property
    Public Property PeriodStartDate(ByVal Index As Short) As Date
        Get
            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(0, 41, Index)
            Offset = oPeriods + (LocalIndex * 8)
            ' The start date is the first 4 bytes of the 8-byte period slot, so PeriodStartDate
            ' and PeriodEndDate always share an index mapping.
            PeriodStartDate = GetBTDate(pbIndex, Offset)
        End Get
        Set(ByVal Value As Date)
            Dim LocalIndex As Short, Offset As Short
            LocalIndex = LimitRange(0, 41, Index)
            Offset = oPeriods + (LocalIndex * 8)
            PutBTDate(pbIndex, Offset, Value)
        End Set
    End Property

    Public Property PriorPeriod() As Short
        Get
            ' Stored as an Int16, two bytes before CalendarYear in every layout from version 11
            ' on.
            PriorPeriod = GetInt16(pbIndex, oPriorPeriod)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oPriorPeriod, Value)
        End Set
    End Property

    Public Property RegisterFilter() As Short
        Get
            ' Stored as an Int16. It has no offset before version 11.
            RegisterFilter = GetInt16(pbIndex, oRegisterFilter)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oRegisterFilter, Value)
        End Set
    End Property

    Public Property RoundingAccountIndex() As Integer
        Get
            ' Stored as an Int32. Before version 11 the offset is MethodNotYetSupported.
            RoundingAccountIndex = GetInt32(pbIndex, oRoundingAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, oRoundingAccountIndex, Value)
        End Set
    End Property

    ' This is changed whenever average costing is selected for any items.
    ' When the flag is on, you can't change the cost method. The setting
    ' of True forces all module batches and G/L Journal batches to be
    ' averaged. The next time the recalculation process is executed,
    ' the costing algorithm runs.
    Public Property RunBatchCosting() As Boolean
        Get
            ' Reads a single byte through GetBooleanFromByte.
            RunBatchCosting = GetBooleanFromByte(pbIndex, oRunBatchCosting)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oRunBatchCosting, Value)
        End Set
    End Property

    Public Property SortType() As Short
        Get
            ' Stored as an Int16. Before version 11 the offset is MethodNotYetSupported.
            SortType = GetInt16(pbIndex, oSortType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, oSortType, Value)
        End Set
    End Property

    Public Property Ten99UnprintedNextYear() As Boolean
        Get
            ' For 1.8 and later this is now called 1099 and should be a boolean
            Dim tmpValue As Short
            ' The field is a 2-byte Int16 rather than a single byte like the W2 flags.
            tmpValue = GetInt16(pbIndex, oTen99UnprintedNextYear)
            ' Any nonzero value reads as True, so values written as 1 by older versions and as -1
            ' by newer ones both come back True.
            If tmpValue = 0 Then
                Ten99UnprintedNextYear = False
            Else
                Ten99UnprintedNextYear = True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' The True value depends on the version: 1 below version 14 and -1 from 14 on.
                ' False is always 0.
                If ptVersion < 14.0 Then
                    PutInt16(pbIndex, oTen99UnprintedNextYear, 1)
                Else
                    PutInt16(pbIndex, oTen99UnprintedNextYear, -1)
                End If
            Else
                PutInt16(pbIndex, oTen99UnprintedNextYear, 0)
            End If
        End Set
    End Property

    Public Property Ten99UnprintedThisYear() As Boolean
        Get
            ' For 1.8 and later this is now called 1099 and should be a boolean
            Dim tmpValue As Short
            ' Read as a 2-byte Int16, in the same way as Ten99UnprintedNextYear.
            tmpValue = GetInt16(pbIndex, oTen99UnprintedThisYear)
            ' Any nonzero value counts as True, so both the 1 and the -1 encodings read back as
            ' True.
            If tmpValue = 0 Then
                Ten99UnprintedThisYear = False
            Else
                Ten99UnprintedThisYear = True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' The same version split as the next-year flag applies: 1 below version 14 and -1
                ' from 14 on.
                If ptVersion < 14.0 Then
                    PutInt16(pbIndex, oTen99UnprintedThisYear, 1)
                Else
                    PutInt16(pbIndex, oTen99UnprintedThisYear, -1)
                End If
            Else
                PutInt16(pbIndex, oTen99UnprintedThisYear, 0)
            End If
        End Set
    End Property

    Public Property Version() As String
        Get
            ' Eight bytes. In version 16 it runs &H16..&H1D, ending right where CurrentPeriod
            ' begins at &H1E.
            Version = GetString(pbIndex, oVersion, 8)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, oVersion, Value, 8)
        End Set
    End Property

    Public Property W2UnprintedNextYear() As Boolean
        Get
            ' Stored as one byte, unlike the 2-byte 1099 flags beside it.
            W2UnprintedNextYear = GetBooleanFromByte(pbIndex, oW2UnprintedNextYear)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oW2UnprintedNextYear, Value)
        End Set
    End Property

    Public Property W2UnprintedThisYear() As Boolean
        Get
            W2UnprintedThisYear = GetBooleanFromByte(pbIndex, oW2UnprintedThisYear)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oW2UnprintedThisYear, Value)
        End Set
    End Property

    Public Property YearlyGLPrintedNextYear() As Boolean
        Get
            ' One byte, directly after YearlyGLPrintedThisYear in every layout.
            YearlyGLPrintedNextYear = GetBooleanFromByte(pbIndex, oYearlyGLPrintedNextYear)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oYearlyGLPrintedNextYear, Value)
        End Set
    End Property

    Public Property YearlyGLPrintedThisYear() As Boolean
        Get
            ' One byte, directly after the BatchEntryCount array in every layout.
            YearlyGLPrintedThisYear = GetBooleanFromByte(pbIndex, oYearlyGLPrintedThisYear)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, oYearlyGLPrintedThisYear, Value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Fills every record offset from ptVersion, so it must run after ptVersion is set, as
    ''' Initialize does. The version ranges are tested from highest to lowest. A version such as
    ''' 15.5 therefore takes the 14 table, and anything below 11 takes the last one.
    ''' </summary>
    Private Sub SetVersionData()
        ' In the version 16 layout many fields sit much earlier than in version 14, for example
        ' CurrentPeriod at &H1E versus &H1C and NumberOfPeriods at &H20 versus &H96. Offsets are
        ' therefore not interchangeable between tables.
        If ptVersion >= 16 Then
            oIndex = &H0
            oGUID = &H2
            oLastUpdateCounter = &H12
            oVersion = &H16
            oCurrentPeriod = &H1E
            oNumberOfPeriods = &H20
            oLastActRecAccntIndex = &H22
            oBatchEntryCount = &H26
            oYearlyGLPrintedThisYear = &H44
            oYearlyGLPrintedNextYear = &H45
            oPriorPeriod = &H46
            oCalendarYear = &H48
            oW2UnprintedThisYear = &H4A
            oW2UnprintedNextYear = &H4B
            oTen99UnprintedThisYear = &H4C
            oTen99UnprintedNextYear = &H4E
            oBatchFlag = &H50
            oJrnlsPreserved = &H5F
            oPeriods = &H60
            oJrnlNeedsPrint = &H1B0
            oGLNeedsPrint1 = &H20A
            oRoundingAccountIndex = &H210
            oLastRecurNum = &H214
            oOldestUnpostedTrx = &H218
            oOldestQuote = &H21C
            oOldestPO = &H220
            oLastPostOrderNumber = &H224
            oRunBatchCosting = &H228
            oBankRecAccountIndex = &H229
            oContainsInvCostItems = &H22D
            oDateLastPurge = &H22E
            oBBEquityAccountIndex = &H232
            oCashAccountIndex = &H236
            oRegisterFilter = &H23A
            oSortType = &H23C
            oLastAcntCashAcntRegIndex = &H23E
            oAccountSegment = &H242
            oHasPurgedTrx = &H297
            oArchDatelastPurge = &H2A6
        ElseIf ptVersion >= 14 Then
            oIndex = &H0
            oGUID = &H2
            oLastUpdateCounter = &H12
            oVersion = &H16
            oCurrentPeriod = &H1C
            oNumberOfPeriods = &H96
            oLastActRecAccntIndex = &H160
            oBatchEntryCount = &H164
            oYearlyGLPrintedThisYear = &H182
            oYearlyGLPrintedNextYear = &H183
            oPriorPeriod = &H1A4
            oCalendarYear = &H1A6
            oW2UnprintedThisYear = &H1A8
            oW2UnprintedNextYear = &H1A9
            oTen99UnprintedThisYear = &H1AA
            oTen99UnprintedNextYear = &H1AC
            oBatchFlag = &H1AE
            oJrnlsPreserved = &H1BD
            oPeriods = &H1BE
            oJrnlNeedsPrint = &H30E
            oGLNeedsPrint1 = &H368
            oRoundingAccountIndex = &H36E
            oLastRecurNum = &H372
            oOldestUnpostedTrx = &H376
            oOldestQuote = &H37A
            oOldestPO = &H37E
            oLastPostOrderNumber = &H382
            oRunBatchCosting = &H386
            oBankRecAccountIndex = &H387
            oContainsInvCostItems = &H38B
            oDateLastPurge = &H38C
            oBBEquityAccountIndex = &H390
            oCashAccountIndex = &H394
            oRegisterFilter = &H398
            oSortType = &H39A
            oLastAcntCashAcntRegIndex = &H39C
            oAccountSegment = &H3A0
            ' HasPurgedTrx is MethodNotSupported in both the version 14 table and the version 11
            ' table.
            oHasPurgedTrx = MethodNotSupported
            oArchDatelastPurge = MethodNotYetSupported
        ElseIf ptVersion >= 11 Then
            oIndex = &H0
            oGUID = MethodNotYetSupported
            oLastUpdateCounter = MethodNotYetSupported
            oVersion = &H2
            oCurrentPeriod = &H8
            oNumberOfPeriods = &H82
            oLastActRecAccntIndex = &H14C
            oBatchEntryCount = &H150
            oYearlyGLPrintedThisYear = &H16E
            oYearlyGLPrintedNextYear = &H16F
            oPriorPeriod = &H190
            oCalendarYear = &H192
            oW2UnprintedThisYear = &H194
            oW2UnprintedNextYear = &H195
            oTen99UnprintedThisYear = &H196
            oTen99UnprintedNextYear = &H198
            oBatchFlag = &H19A
            oJrnlsPreserved = &H1A9
            oPeriods = &H1AA
            oJrnlNeedsPrint = &H2FA
            oGLNeedsPrint1 = &H354
            oRoundingAccountIndex = &H35A
            oLastRecurNum = &H35E
            oOldestUnpostedTrx = &H362
            oOldestQuote = &H366
            oOldestPO = &H36A
            oLastPostOrderNumber = &H36E
            oRunBatchCosting = &H372
            oBankRecAccountIndex = &H373
            oContainsInvCostItems = &H377
            oDateLastPurge = &H378
            oBBEquityAccountIndex = &H37C
            oCashAccountIndex = &H380
            oRegisterFilter = &H384
            oSortType = &H386
            oLastAcntCashAcntRegIndex = &H388
            oAccountSegment = &H38C
            oHasPurgedTrx = MethodNotSupported
            oArchDatelastPurge = MethodNotYetSupported
        Else
            oIndex = &H0
            oGUID = MethodNotYetSupported
            oLastUpdateCounter = MethodNotYetSupported
            oVersion = &H2
            oCurrentPeriod = &H8
            oNumberOfPeriods = &H82
            oLastActRecAccntIndex = MethodNotYetSupported
            oBatchEntryCount = &H15C
            oYearlyGLPrintedThisYear = &H17A
            oYearlyGLPrintedNextYear = &H17B
            oPriorPeriod = &H19C
            oCalendarYear = &H19E
            oW2UnprintedThisYear = &H1A0
            oW2UnprintedNextYear = &H1A1
            oTen99UnprintedThisYear = &H1A2
            oTen99UnprintedNextYear = &H1A4
            oBatchFlag = &H1A6
            oJrnlsPreserved = &H1B5
            oPeriods = &H1B6
            oJrnlNeedsPrint = &H306
            oGLNeedsPrint1 = &H360
            oRoundingAccountIndex = MethodNotYetSupported
            oLastRecurNum = &H376
            oOldestUnpostedTrx = &H37A
            oOldestQuote = &H37E
            oOldestPO = &H382
            oLastPostOrderNumber = &H386
            oRunBatchCosting = &H38A
            oBankRecAccountIndex = &H38B
            oContainsInvCostItems = &H39B
            oDateLastPurge = &H39C
            oBBEquityAccountIndex = MethodNotYetSupported
            oCashAccountIndex = MethodNotYetSupported
            oRegisterFilter = MethodNotYetSupported
            oSortType = MethodNotYetSupported
            oLastAcntCashAcntRegIndex = MethodNotYetSupported
            oAccountSegment = MethodNotSupported
            oHasPurgedTrx = MethodNotSupported
            oArchDatelastPurge = MethodNotYetSupported
        End If

        'This is for the array of data within the AccountSegment
        If ptVersion >= 11 Then
            oAccountSegmentLength = &H0
            oAccountSegmentDescription = &H4
            oAccountSegmentSeparator = &HF
            oAccountSegmentSize = &H11
        Else
            oAccountSegmentLength = MethodNotYetSupported
            oAccountSegmentDescription = MethodNotYetSupported
            oAccountSegmentSeparator = MethodNotYetSupported
            ' A stride of 0 is never used in practice, because each AccountSegment property
            ' returns or exits early when ptVersion is below 11.
            oAccountSegmentSize = 0
        End If

    End Sub

End Class
End Namespace
