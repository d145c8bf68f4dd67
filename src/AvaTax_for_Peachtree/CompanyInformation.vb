' Exposes one company record, held in a byte buffer tied to a slot of ThreadArray, as typed
' properties that COM clients can call. Initialize must run first: it stores the slot number in
' pbIndex, reads that slot's PeachtreeVersion into PTVersion and calls SetVersionData, which fills
' the offset fields with the start byte of each field for that file layout, or -1 where the layout
' has no such field. Each buffer property passes pbIndex, its offset and, for text, a byte width
' to a shared Get or Put helper. Reads and writes therefore go straight to the slot's buffer, and
' the class keeps no copy of field values. ClearRecord resets that same buffer, while
' CompanyTypeDescription, CompanyVersion and Version answer without touching it.
Option Explicit On

Namespace AvaTax_for_Peachtree
''' <summary>
''' The three GUIDs set the class, interface and event identities that COM registration uses, so
''' changing any of them gives the type a new COM identity; the public parameterless constructor
''' below is what COM creation needs.
''' </summary>
<ComClass("8e05f7fe-1cfc-494c-b396-80553dee9268", "73b7efd3-6e3c-4d68-a550-cc1358a919d1", "859f5396-aa6a-4e97-9396-3f0ec8d91b4a")> _
Public Class CompanyInformation

    'Class Data
    ' --------------------------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------------          D O   N O T   R E O R D E R        -------------------------------------------
    ' --------------------------------------------        O R   R E V E R S E   N U M B E R S  -------------------------------------------
    ' --------------------------------------------------------------------------------------------------------------------------------------

    Private pbIndex As Short
    ''' <summary>
    ''' Version number read from the slot in Initialize. SetVersionData compares it against 19, 17,
    ''' 12, 11 and 9 to choose the offsets, and Version and CompanyVersion report it.
    ''' </summary>
    Private PTVersion As Double

    'Data Offsets
    Private osAddress1 As Short
    ''' <summary>
    ''' Each os field is the byte position where one field starts inside the record buffer for the
    ''' current layout, and only SetVersionData assigns them; -1 marks fields a layout does not
    ''' have. Positions follow the field widths: for version 12 and up, Address1 at 84 plus its 31
    ''' bytes gives Address2 at 115, and 115 plus 31 gives City at 146.
    ''' </summary>
    Private osAddress2 As Short
    Private osArchiveDate As Short
    Private osArchiveDescription As Short
    Private osCity As Short
    Private osCompanyEBPStatus As Short
    Private osCompanySpecial1GUID As Short
    Private osCompanyType As Short
    Private osCompanyUnused1 As Short
    Private osCompanyUnused2 As Short
    Private osCompanyUnused3 As Short
    Private osCompanyUnused4 As Short
    Private osCompanyUnused6 As Short
    Private osCompanyUnused10 As Short
    Private osContact As Short
    Private osCountry As Short
    Private osDateLastAccessTest As Short
    Private osDBN As Short
    Private osDBNGUIDKey As Short
    Private osDBNServer As Short
    Private osDirDepActive As Short
    Private osDirDepAccountNumber As Short
    Private osDirDepAccountType As Short
    Private osDirDepAuthorized As Short
    Private osDirDepCashAccount As Short
    Private osDirDepCreditLimit As Short
    Private osDirDepFeeExpAccount As Short
    Private osDirDepNextPayRDate As Short
    Private osDirDepPayRDay As Short
    Private osDirDepPayRDayTwo As Short
    Private osDirDepPayRFrequency As Short
    Private osDirDepPreNoteGUID As Short
    Private osDirDepPreNtStat As Short
    Private osDirDepPreNtStatDate As Short
    Private osDirDepRoutingNumber As Short
    Private osEmail As Short
    Private osETimeIndex As Short
    Private osExpirationInterval As Short
    Private osExtendedType As Short
    Private osFAXNumber As Short
    Private osFEIN As Short
    Private osFPPSEnabled As Short
    Private osIntervalType As Short
    Private osIsCashBasis As Short
    Private osLastArchiveDate As Short
    Private osLastUpdateCounter As Short
    Private osLoginAdminResetOnly As Short
    Private osLoginAttempts As Short
    Private osLoginIsLockoutInHrs As Short
    Private osLoginLockoutDuration As Short
    Private osLoginLockoutEnabled As Short
    Private osMasterKeyAsmVer As Short
    Private osModuleIsSetUp As Short
    Private osName As Short
    Private osOldDirDepCreditLimit As Short
    Private osPhoneNumber As Short
    Private osPostingType As Short
    Private osSEIN As Short
    Private osState As Short
    Private osSUIN As Short
    Private osUseAuditTrail As Short
    Private osUseETime As Short
    Private osVersion As Short
    Private osWebSite As Short
    Private osZIP As Short

    ''' <summary>
    ''' Leaves pbIndex and every offset at 0, so no property points at a real field until Initialize
    ''' runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Binds this object to one ThreadArray slot and builds the offset table for that slot's
    ''' version, returning False for a negative slot number and True otherwise. Calling it again
    ''' rebinds the object to another slot and recomputes PTVersion and the offsets.
    ''' </summary>
    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        ' pbIndex is assigned before the range check, so after a rejected call it holds the
        ' negative number while PTVersion and the offsets keep their earlier values.
        pbIndex = pbNumber


        ' Only negative numbers are rejected here; no upper bound on the slot number is checked
        ' before ThreadArray is indexed.
        If pbIndex < 0 Then
            Return False
        End If

        ' PTVersion must be read before SetVersionData, which depends on it. A version of 12.5,
        ' for example, takes the below-17 branch of the first block and the 12-and-up branch of
        ' the second.
        PTVersion = ThreadArray(pbIndex).PeachtreeVersion
        SetVersionData()
        Return True


    End Function

    ' ----------------------------------------------------------------------------
    ' ClearRecord Method
    ' --------------------------------------------------------------------------------
    Public Function ClearRecord() As Short

        ' Uses the ClearBuffer procedure to null out the data area.
        ClearBuffer(pbIndex)

        ' Some currency values need to be zero'ed
        PutAmount(pbIndex, osDirDepCreditLimit, CType(0, Double))

        ' The zero amount is written after ClearBuffer because writing it first would be wiped by
        ' the clear. The method returns 0 on every path, whatever the helpers do.
        ClearRecord = 0

    End Function


    ' --------------------------------------------------------------------------------
    ' Address1 Property
    '   [1] char[31]
    ' --------------------------------------------------------------------------------
    Public Property Address1() As String
        Get
            ' Text fields pass their byte width to GetString and PutString. The 31 here matches
            ' the gap from Address1 to Address2 (115 − 84).
            Return GetString(pbIndex, osAddress1, 31)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osAddress1, Value, 31)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' Address2 Property
    '   [2] char[31]
    ' --------------------------------------------------------------------------------
    Public Property Address2() As String
        Get
            Return GetString(pbIndex, osAddress2, 31)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osAddress2, Value, 31)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' ArchiveDate Property
    '   [11] long
    ' --------------------------------------------------------------------------------
    Public Property ArchiveDate() As System.DateTime
        Get
            ' The date lives in a four-byte slot, 199 up to FEIN at 203 for version 12 and up, and
            ' is converted by GetBTDate and PutBTDate. Every layout below 12 sets osArchiveDate to
            ' -1.
            Return GetBTDate(pbIndex, osArchiveDate)
        End Get
        Set(ByVal Value As System.DateTime)
            PutBTDate(pbIndex, osArchiveDate, Value)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' ArchiveDescription Property
    '   [26] char[31]
    ' --------------------------------------------------------------------------------
    Public Property ArchiveDescription() As String
        Get
            ' This field has a position only from version 12, at 1136, directly after
            ' DirDepPreNoteGUID's 16 bytes (1120 + 16). Thirty-one bytes later LastArchiveDate
            ' starts at 1167.
            Return GetString(pbIndex, osArchiveDescription, 31)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osArchiveDescription, Value, 31)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' City Property
    '   [3] char[21]
    ' --------------------------------------------------------------------------------
    Public Property City() As String
        Get
            Return GetString(pbIndex, osCity, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osCity, Value, 21)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' CompanyEBPStatus Property
    '   [73] char[4]
    ' --------------------------------------------------------------------------------
    Public Property CompanyEBPStatus() As String
        Get
            ' Four bytes between the one-byte UseETime flag at 900 and eTimeIndex at 905 (901 +
            ' 4), for version 12 and up.
            Return GetString(pbIndex, osCompanyEBPStatus, 4)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osCompanyEBPStatus, Value, 4)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' CompanyName Property
    '   [1] char[40]
    ' --------------------------------------------------------------------------------
    Public Property CompanyName() As String
        Get
            ' Reads the same bytes as the Name property at osName, but with width 40, the full gap
            ' from 4 up to CompanyUnused1 at 44. Writing either property changes what the other
            ' returns.
            Return GetString(pbIndex, osName, 40)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osName, Value, 40)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' CompanySpecial1GUID Property
    '   [27] GUID[16]
    ' --------------------------------------------------------------------------------
    Public Property CompanySpecial1GUID() As String
        Get
            ' The 16-byte slot is exposed as a String, and GetGUID and PutGuid take no width. For
            ' version 12 and up the slot ends where DirDepActive begins (1037 + 16 = 1053).
            Return GetGUID(pbIndex, osCompanySpecial1GUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, osCompanySpecial1GUID, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' CompanyType Property
    '   [4] short
    ' --------------------------------------------------------------------------------
    Public Property CompanyType() As Short
        Get
            ' This stored two-byte code is the number CompanyTypeDescription expects as its
            ' argument.
            Return GetInt16(pbIndex, osCompanyType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osCompanyType, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' CompanyTypeDescription Property
    ' --------------------------------------------------------------------------------
    Public ReadOnly Property CompanyTypeDescription(ByVal CompanyType As Short) As String
        Get
            ' The parameter shadows the CompanyType property, so this maps only the number passed
            ' in and never reads the buffer. Passing 3 returns Sole Proprietor, while 5 or -1
            ' falls to Case Else and returns an empty string.
            Select Case CompanyType
                Case 0
                    Return "Corporation"
                Case 1
                    Return "S Corporation"
                Case 2
                    Return "Partnership"
                Case 3
                    Return "Sole Proprietor"
                Case 4
                    Return "Limited Liability Company"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

    ' --------------------------------------------------------------------------------
    ' CompanyVersion Property
    ' --------------------------------------------------------------------------------
    Public ReadOnly Property CompanyVersion() As String
        Get
            ' Double.ToString formats with the current culture, so 12.5 can come back as 12,5 on
            ' some systems, while a whole version such as 19 comes back as 19.
            Return PTVersion.ToString
        End Get
    End Property

    ' --------------------------------------------------------------------------------
    ' Contact Property
    '   [20] char[21]
    ' --------------------------------------------------------------------------------
    Public Property Contact() As String
        Get
            Return GetString(pbIndex, osContact, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osContact, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' Country Property
    '   [5] char[16]
    ' --------------------------------------------------------------------------------
    Public Property Country() As String
        Get
            Return GetString(pbIndex, osCountry, 16)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osCountry, Value, 16)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DateLastAccessTest Property
    '   [70] long
    ' --------------------------------------------------------------------------------
    Public Property DateLastAccessTest() As System.DateTime
        Get
            ' Four bytes at 989 for version 12 and up and at 985 for 9 up to below 12; the branch
            ' below 9 sets -1.
            Return GetBTDate(pbIndex, osDateLastAccessTest)
        End Get
        Set(ByVal Value As System.DateTime)
            PutBTDate(pbIndex, osDateLastAccessTest, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DBN Property
    '   [24] char[21]
    ' --------------------------------------------------------------------------------
    Public Property DBN() As String
        Get
            Return GetString(pbIndex, osDBN, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osDBN, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DBNGUIDKey Property
    '   [75] GUID[16]
    ' --------------------------------------------------------------------------------
    Public Property DBNGUIDKey() As String
        Get
            ' A 16-byte slot from 912 up to MasterKeyAsmVer at 928 for version 12 and up; the
            ' value crosses the COM interface as a String.
            Return GetGUID(pbIndex, osDBNGUIDKey)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, osDBNGUIDKey, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DBNServer Property
    '   [25] char[64]
    ' --------------------------------------------------------------------------------
    Public Property DBNServer() As String
        Get
            ' 64 bytes from 297 up to Email at 361 for version 12 and up, directly after DBN's 21
            ' bytes (276 + 21).
            Return GetString(pbIndex, osDBNServer, 64)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osDBNServer, Value, 64)
        End Set
    End Property

    '--------DirectDeposit Properties------------------------

    ' --------------------------------------------------------------------------------
    ' DirDepAccountNumber Property
    '   char[18]
    ' --------------------------------------------------------------------------------
    Public Property DirDepAccountNumber() As String
        Get
            Return GetString(pbIndex, osDirDepAccountNumber, 64)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osDirDepAccountNumber, Value, 18)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepAccountType Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property DirDepAccountType() As Short
        Get
            ' Two bytes at 1054, between the one-byte DirDepActive flag at 1053 and AccountNumber
            ' at 1056. Only the layouts for version 11 and up give the direct-deposit fields a
            ' position; the lower ones set -1.
            Return GetInt16(pbIndex, osDirDepAccountType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osDirDepAccountType, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepActive Property
    '   BOOLBIT
    ' --------------------------------------------------------------------------------
    Public Property DirDepActive() As Boolean
        Get
            ' Boolean fields take one byte each through GetBooleanFromByte and PutBooleanToByte,
            ' which is why DirDepActive at 1053 is followed by the next field at 1054.
            Return GetBooleanFromByte(pbIndex, osDirDepActive)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osDirDepActive, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepAuthorized Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property DirDepAuthorized() As Integer
        Get
            Return GetInt32(pbIndex, osDirDepAuthorized)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osDirDepAuthorized, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepCashAccount Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property DirDepCashAccount() As Integer
        Get
            Return GetInt32(pbIndex, osDirDepCashAccount)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osDirDepCashAccount, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepCreditLimit Property
    '   Decimal
    ' --------------------------------------------------------------------------------
    Public Property DirDepCreditLimit() As Double
        Get
            ' Decimal slot that has a position only from version 12, at 1171, after
            ' LastArchiveDate's four bytes. OldDirDepCreditLimit is a separate eight-byte slot at
            ' 1108, read through GetAmount.
            Return GetDecimal(pbIndex, osDirDepCreditLimit)
        End Get
        Set(ByVal Value As Double)
            PutDecimal(pbIndex, osDirDepCreditLimit, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepFeeExpAccount Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property DirDepFeeExpAccount() As Integer
        Get
            Return GetInt32(pbIndex, osDirDepFeeExpAccount)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osDirDepFeeExpAccount, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepNextPayRDate Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property DirDepNextPayRDate() As System.DateTime
        Get
            ' A four-byte date at 1104 for version 12 and up, followed directly by the eight-byte
            ' OldDirDepCreditLimit at 1108.
            Return GetBTDate(pbIndex, osDirDepNextPayRDate)
        End Get
        Set(ByVal Value As System.DateTime)
            PutBTDate(pbIndex, osDirDepNextPayRDate, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPayRDay Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property DirDepPayRDay() As Short
        Get
            Return GetInt16(pbIndex, osDirDepPayRDay)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osDirDepPayRDay, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPayRDayTwo Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property DirDepPayRDayTwo() As Short
        Get
            Return GetInt16(pbIndex, osDirDepPayRDayTwo)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osDirDepPayRDayTwo, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPayRFrequency Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property DirDepPayRFrequency() As Short
        Get
            Return GetInt16(pbIndex, osDirDepPayRFrequency)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osDirDepPayRFrequency, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPreNoteGUID Property
    '   GUID
    ' --------------------------------------------------------------------------------
    Public Property DirDepPreNoteGUID() As String
        Get
            ' The last direct-deposit field, at 1120 for version 12 and up and at 1155 for version
            ' 11. Each version-11 direct-deposit offset is 35 higher than in the newer layout, for
            ' example 1155 − 35 = 1120.
            Return GetGUID(pbIndex, osDirDepPreNoteGUID)
        End Get
        Set(ByVal Value As String)
            PutGuid(pbIndex, osDirDepPreNoteGUID, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPreNtStat Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property DirDepPreNtStat() As Short
        Get
            Return GetInt16(pbIndex, osDirDepPreNtStat)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osDirDepPreNtStat, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepPreNtStatDate Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property DirDepPreNtStatDate() As System.DateTime
        Get
            Return GetBTDate(pbIndex, osDirDepPreNtStatDate)
        End Get
        Set(ByVal Value As System.DateTime)
            PutBTDate(pbIndex, osDirDepPreNtStatDate, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' DirDepRoutingNumber Property
    '   char[10]
    ' --------------------------------------------------------------------------------
    Public Property DirDepRoutingNumber() As String
        Get
            Return GetString(pbIndex, osDirDepRoutingNumber, 64)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osDirDepRoutingNumber, Value, 10)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' Email Property
    '   [19] char[64]
    ' --------------------------------------------------------------------------------
    Public Property Email() As String
        Get
            ' 64 bytes from 361; for version 12 and up, WebSite starts at 426.
            Return GetString(pbIndex, osEmail, 64)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osEmail, Value, 64)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' eTimeIndex Property
    '   [- Not in docs - ] char[7]
    ' --------------------------------------------------------------------------------
    Public Property eTimeIndex() As String
        Get
            ' Seven bytes from 905 up to DBNGUIDKey at 912 for version 12 and up.
            Return GetString(pbIndex, osETimeIndex, 7)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osETimeIndex, Value, 7)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' ExpirationInterval Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property ExpirationInterval() As Integer
        Get
            ' A four-byte value with a position only from version 17: 1183 for 17 up to below 19,
            ' and 1191 for 19 and up. The whole login block moves by the same 8 bytes between
            ' those two layouts.
            Return GetInt32(pbIndex, osExpirationInterval)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osExpirationInterval, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' ExtendedType Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property ExtendedType() As Short
        Get
            Return GetInt16(pbIndex, osExtendedType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osExtendedType, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' FAXNumber Property.
    '   [21] char[21]
    ' --------------------------------------------------------------------------------
    Public Property FaxNumber() As String
        Get
            ' 21 bytes from 703 up to CompanyUnused6 at 724 for version 12 and up.
            Return GetString(pbIndex, osFAXNumber, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osFAXNumber, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' FEIN Property.
    '   [6] char[12]
    ' --------------------------------------------------------------------------------
    Public Property FEIN() As String
        Get
            ' FEIN sits at 199 below version 12 and at 203 from 12 on, because that layout puts
            ' ArchiveDate's four bytes in front of it. Every offset from FEIN through
            ' DateLastAccessTest shifts by the same 4.
            Return GetString(pbIndex, osFEIN, 12)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osFEIN, Value, 12)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' FPPSEnabled Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property FPPSEnabled() As Integer
        Get
            ' Four bytes at 1033, with a position only for version 12 and up; ExtendedType's two
            ' bytes at 1031 lead into it.
            Return GetInt32(pbIndex, osFPPSEnabled)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osFPPSEnabled, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' IntervalType Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property IntervalType() As Integer
        Get
            Return GetInt32(pbIndex, osIntervalType)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osIntervalType, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' IsCashBasis Property
    '   BOOLBIT
    ' --------------------------------------------------------------------------------
    Public Property IsCashBasis() As Boolean
        Get
            ' A one-byte flag at 239 for version 12 and up, directly before PostingType's two
            ' bytes at 240.
            Return GetBooleanFromByte(pbIndex, osIsCashBasis)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osIsCashBasis, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LastArchiveDate Property
    '   [12] long
    ' --------------------------------------------------------------------------------
    Public Property LastArchiveDate() As System.DateTime
        Get
            Return GetBTDate(pbIndex, osLastArchiveDate)
        End Get
        Set(ByVal Value As System.DateTime)
            PutBTDate(pbIndex, osLastArchiveDate, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LastUpdateCounter Property
    '   long
    ' --------------------------------------------------------------------------------
    Public Property LastUpdateCounter() As Integer
        Get
            ' Four bytes at 1183 for 12 up to below 17, at 1198 for 17 up to below 19 and at 1206
            ' for 19 and up. Below 12, the second block of SetVersionData sets -1.
            Return GetInt32(pbIndex, osLastUpdateCounter)
        End Get
        Set(ByVal Value As Integer)
            PutInt32(pbIndex, osLastUpdateCounter, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LoginAdminResetOnly Property
    '   BOOLBIT
    ' --------------------------------------------------------------------------------
    Public Property LoginAdminResetOnly() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osLoginAdminResetOnly)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osLoginAdminResetOnly, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LoginAttempts Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property LoginAttempts() As Short
        Get
            ' A two-byte count at 1201 for version 19 and up, after the one-byte flags at 1199 and
            ' 1200; LoginLockoutDuration follows at 1203.
            Return GetInt16(pbIndex, osLoginAttempts)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osLoginAttempts, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LoginIsLockoutInHrs Property
    '   BOOLBIT
    ' --------------------------------------------------------------------------------
    Public Property LoginIsLockoutInHrs() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osLoginIsLockoutInHrs)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osLoginIsLockoutInHrs, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LoginLockoutDuration Property
    '   short
    ' --------------------------------------------------------------------------------
    Public Property LoginLockoutDuration() As Short
        Get
            Return GetInt16(pbIndex, osLoginLockoutDuration)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osLoginLockoutDuration, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' LoginLockoutEnabled Property
    '   BOOLBIT
    ' --------------------------------------------------------------------------------
    Public Property LoginLockoutEnabled() As Boolean
        Get
            Return GetBooleanFromByte(pbIndex, osLoginLockoutEnabled)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osLoginLockoutEnabled, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' MasterKeyAsmVer Property
    '   char[18]
    ' --------------------------------------------------------------------------------
    Public Property MasterKeyAsmVer() As String
        Get
            ' 18 bytes from 928 up to UseAuditTrail at 946 for version 12 and up.
            Return GetString(pbIndex, osMasterKeyAsmVer, 18)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osMasterKeyAsmVer, Value, 18)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' ModuleIsSetUp Property
    '   [60] BOOLBIT[20]
    ' --------------------------------------------------------------------------------
    Public Property ModuleIsSetUp(ByVal Index As Short) As Boolean
        Get
            ' Index goes through LimitRange with bounds 1 and 20 and is then made zero-based, so a
            ' module number picks one byte of a 20-byte run. For version 12 and up that run spans
            ' 244 up to CompanyUnused4 at 264, and if LimitRange passes 3 through unchanged, Index
            ' 3 reads byte 244 + 2 = 246.
            Dim Modifier As Short = CShort(LimitRange(1, 20, Index) - 1)
            Return GetBooleanFromByte(pbIndex, osModuleIsSetUp + Modifier)
        End Get
        Set(ByVal Value As Boolean)
            ' The setter repeats the getter's index mapping, so a read and a write for the same
            ' Index hit the same byte.
            Dim Modifier As Short = CShort(LimitRange(1, 20, Index) - 1)
            PutBooleanToByte(pbIndex, osModuleIsSetUp + Modifier, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' Name Property
    '   [1] char[39]
    ' --------------------------------------------------------------------------------
    Public Property Name() As String
        Get
            ' A 39-byte view of the 40-byte area that CompanyName also covers.
            Return GetString(pbIndex, osName, 39)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osName, Value, 39)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' OldDirDepCreditLimit Property
    '   Currency (old method)
    ' --------------------------------------------------------------------------------
    Public Property OldDirDepCreditLimit() As Double
        Get
            ' Eight bytes at 1108 up to DirDepAuthorized at 1116, read through GetAmount rather
            ' than GetDecimal. It holds its own value, separate from DirDepCreditLimit at 1171.
            Return GetAmount(pbIndex, osOldDirDepCreditLimit)
        End Get
        Set(ByVal Value As Double)
            PutAmount(pbIndex, osOldDirDepCreditLimit, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' PhoneNumber Property
    '   [22] char[21]
    ' --------------------------------------------------------------------------------
    Public Property PhoneNumber() As String
        Get
            Return GetString(pbIndex, osPhoneNumber, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osPhoneNumber, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' PostingType Property
    '   [5] short
    ' --------------------------------------------------------------------------------
    Public Property PostingType() As Short
        Get
            ' Two bytes from 240 up to CompanyType at 242 for version 12 and up.
            Return GetInt16(pbIndex, osPostingType)
        End Get
        Set(ByVal Value As Short)
            PutInt16(pbIndex, osPostingType, Value)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    '  SEIN Property
    '   [13] char[21]
    ' --------------------------------------------------------------------------------
    Public Property SEIN() As String
        Get
            Return GetString(pbIndex, osSEIN, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osSEIN, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' State Property
    '   [7] char[3]
    ' --------------------------------------------------------------------------------
    Public Property State() As String
        Get
            ' Three bytes, from 167 up to ZIP at 170 for version 12 and up.
            Return GetString(pbIndex, osState, 3)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osState, Value, 3)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' SUIN Property
    '   [14] char[21]
    ' --------------------------------------------------------------------------------
    Public Property SUIN() As String
        Get
            ' 21 bytes from 968 up to DateLastAccessTest at 989 for version 12 and up, directly
            ' after SEIN's 21 bytes (947 + 21).
            Return GetString(pbIndex, osSUIN, 21)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osSUIN, Value, 21)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' UseETime Property
    '   [72] char
    ' --------------------------------------------------------------------------------
    Public Property UseETime() As Boolean
        Get
            ' Stored as one byte at 900 and surfaced as a Boolean through the byte helpers, the
            ' same way as the BOOLBIT fields.
            Return GetBooleanFromByte(pbIndex, osUseETime)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osUseETime, Value)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' UseAuditTrail Property
    '   char
    ' --------------------------------------------------------------------------------
    Public Property UseAuditTrail() As Boolean
        Get
            ' One byte at 946, directly before SEIN at 947, for version 12 and up.
            Return GetBooleanFromByte(pbIndex, osUseAuditTrail)
        End Get
        Set(ByVal Value As Boolean)
            PutBooleanToByte(pbIndex, osUseAuditTrail, Value)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' Version Property
    ' --------------------------------------------------------------------------------
    Public Property Version() As Double
        Get
            ' Returns PTVersion as Initialize set it. The setter assigns nothing, so PTVersion and
            ' the offset table change only through Initialize.
            Return PTVersion
        End Get
        Set(ByVal Value As Double)
        End Set
    End Property


    ' --------------------------------------------------------------------------------
    ' WebSite Property
    '   [18] char[256]
    ' --------------------------------------------------------------------------------
    Public Property WebSite() As String
        Get
            ' 256 bytes from 426 up to PhoneNumber at 682 for version 12 and up.
            Return GetString(pbIndex, osWebSite, 256)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osWebSite, Value, 256)
        End Set
    End Property

    ' --------------------------------------------------------------------------------
    ' ZIP Property
    '   [6] char[13]
    ' --------------------------------------------------------------------------------
    Public Property Zipcode() As String
        Get
            ' 13 bytes from 170 up to Country at 183 for version 12 and up.
            Return GetString(pbIndex, osZIP, 13)
        End Get
        Set(ByVal Value As String)
            PutString(pbIndex, osZIP, Value, 13)
        End Set
    End Property

    ''' <summary>
    ''' Runs two separate version tests in sequence. The first places the login and update-counter
    ''' fields; the second places everything else and, below version 12, also sets
    ''' osLastUpdateCounter to -1. Because the second block can overwrite the first, the two must
    ''' stay in this order. Each block tests its highest threshold first, so any version lands in
    ''' exactly one branch of each.
    ''' </summary>
    Protected Sub SetVersionData()
        ' Versions 19 and up use the same eight fields as the next branch, each 8 bytes later, for
        ' example ExpirationInterval at 1183 + 8 = 1191.
        If PTVersion >= 19 Then
            osExpirationInterval = 1191
            osIntervalType = 1195
            osLoginLockoutEnabled = 1199
            osLoginAdminResetOnly = 1200
            osLoginAttempts = 1201
            osLoginLockoutDuration = 1203
            osLoginIsLockoutInHrs = 1205
            osLastUpdateCounter = 1206
        ElseIf PTVersion >= 17 Then
            osExpirationInterval = 1183
            osIntervalType = 1187
            osLoginLockoutEnabled = 1191
            osLoginAdminResetOnly = 1192
            osLoginAttempts = 1193
            osLoginLockoutDuration = 1195
            osLoginIsLockoutInHrs = 1197
            osLastUpdateCounter = 1198
        Else
            osExpirationInterval = -1
            osIntervalType = -1
            osLoginLockoutEnabled = -1
            osLoginAdminResetOnly = -1
            osLoginAttempts = -1
            osLoginLockoutDuration = -1
            osLoginIsLockoutInHrs = -1
            osLastUpdateCounter = 1183
        End If

        ' Versions 12 and up are the only layouts with ArchiveDate, ArchiveDescription,
        ' LastArchiveDate, DirDepCreditLimit, CompanyUnused10, ExtendedType and FPPSEnabled. This
        ' branch leaves osLastUpdateCounter as the first block set it.
        If PTVersion >= 12 Then
            osVersion = 0
            osName = 4
            osCompanyUnused1 = 44
            osAddress1 = 84
            osAddress2 = 115
            osCity = 146
            osState = 167
            osZIP = 170
            osCountry = 183
            ' ArchiveDate takes 199 up to 203, which moves FEIN to 203 from the 199 that the lower
            ' layouts use.
            osArchiveDate = 199
            osFEIN = 203
            osCompanyUnused2 = 215
            osCompanyUnused3 = 227
            osIsCashBasis = 239
            osPostingType = 240
            osCompanyType = 242
            osModuleIsSetUp = 244
            osCompanyUnused4 = 264
            osDBN = 276
            osDBNServer = 297
            osEmail = 361
            osWebSite = 426
            osPhoneNumber = 682
            osFAXNumber = 703
            osCompanyUnused6 = 724
            osContact = 879
            osUseETime = 900
            osCompanyEBPStatus = 901
            osETimeIndex = 905
            osDBNGUIDKey = 912
            osMasterKeyAsmVer = 928
            osUseAuditTrail = 946
            osSEIN = 947
            osSUIN = 968
            osDateLastAccessTest = 989
            osCompanyUnused10 = 993
            osExtendedType = 1031
            osFPPSEnabled = 1033
            ' CompanySpecial1GUID is at 1037 here, ahead of the direct-deposit block, while the
            ' version-11 branch puts it at 1072.
            osCompanySpecial1GUID = 1037

            ' The direct-deposit fields run back to back by their widths from 1053 to 1136. For
            ' example, AccountNumber 1056 + 18 gives RoutingNumber 1074, and 1074 + 10 gives
            ' PreNtStat 1084.
            osDirDepActive = 1053
            osDirDepAccountType = 1054
            osDirDepAccountNumber = 1056
            osDirDepRoutingNumber = 1074
            osDirDepPreNtStat = 1084
            osDirDepPreNtStatDate = 1086
            osDirDepCashAccount = 1090
            osDirDepFeeExpAccount = 1094
            osDirDepPayRFrequency = 1098
            osDirDepPayRDay = 1100
            osDirDepPayRDayTwo = 1102
            osDirDepNextPayRDate = 1104
            osOldDirDepCreditLimit = 1108
            osDirDepAuthorized = 1116
            osDirDepPreNoteGUID = 1120

            ' These three follow the direct-deposit block: 1120 + 16 gives 1136, 1136 + 31 gives
            ' 1167, and 1167 + 4 gives 1171.
            osArchiveDescription = 1136
            osLastArchiveDate = 1167
            osDirDepCreditLimit = 1171


        ElseIf PTVersion >= 11 Then  '2011
            ' Version 11 up to below 12 matches the version-9 front layout offset for offset, then
            ' adds the direct-deposit block after CompanySpecial1GUID.
            osVersion = 0
            osName = 4
            osCompanyUnused1 = 44
            osAddress1 = 84
            osAddress2 = 115
            osCity = 146
            osState = 167
            osZIP = 170
            osCountry = 183
            ' With no ArchiveDate slot, FEIN starts at 199, directly after Country's 16 bytes (183
            ' + 16).
            osArchiveDate = -1
            osFEIN = 199
            osCompanyUnused2 = 211
            osCompanyUnused3 = 223
            osIsCashBasis = 235
            osPostingType = 236
            osCompanyType = 238
            osModuleIsSetUp = 240
            osCompanyUnused4 = 260
            osDBN = 272
            osDBNServer = 293
            osEmail = 357
            osWebSite = 422
            osPhoneNumber = 678
            osFAXNumber = 699
            osCompanyUnused6 = 720
            osContact = 875
            osUseETime = 896
            osCompanyEBPStatus = 897
            osETimeIndex = 901
            osDBNGUIDKey = 908
            osMasterKeyAsmVer = 924
            osUseAuditTrail = 942
            osSEIN = 943
            osSUIN = 964
            osDateLastAccessTest = 985
            osCompanyUnused10 = -1
            osExtendedType = -1
            osFPPSEnabled = -1
            ' The GUID's 16 bytes end where DirDepActive begins (1072 + 16 = 1088).
            osCompanySpecial1GUID = 1072

            osDirDepActive = 1088
            osDirDepAccountType = 1089
            osDirDepAccountNumber = 1091
            osDirDepRoutingNumber = 1109
            osDirDepPreNtStat = 1119
            osDirDepPreNtStatDate = 1121
            osDirDepCashAccount = 1125
            osDirDepFeeExpAccount = 1129
            osDirDepPayRFrequency = 1133
            osDirDepPayRDay = 1135
            osDirDepPayRDayTwo = 1137
            osDirDepNextPayRDate = 1139
            osOldDirDepCreditLimit = 1143
            osDirDepAuthorized = 1151
            osDirDepPreNoteGUID = 1155

            osArchiveDescription = -1
            osLastArchiveDate = -1
            osDirDepCreditLimit = -1
            ' Overrides the 1183 that the first block set for versions below 17, so version 11 has
            ' no LastUpdateCounter position.
            osLastUpdateCounter = -1


        ElseIf PTVersion >= 9 Then '2009 - 2010
            ' Versions 9 up to below 11 share the version-11 front layout, put the GUID at 1048,
            ' and set every direct-deposit, archive and update-counter offset to -1.
            osVersion = 0
            osName = 4
            osCompanyUnused1 = 44
            osAddress1 = 84
            osAddress2 = 115
            osCity = 146
            osState = 167
            osZIP = 170
            osCountry = 183
            osArchiveDate = -1
            osFEIN = 199
            osCompanyUnused2 = 211
            osCompanyUnused3 = 223
            osIsCashBasis = 235
            osPostingType = 236
            osCompanyType = 238
            osModuleIsSetUp = 240
            osCompanyUnused4 = 260
            osDBN = 272
            osDBNServer = 293
            osEmail = 357
            osWebSite = 422
            osPhoneNumber = 678
            osFAXNumber = 699
            osCompanyUnused6 = 720
            osContact = 875
            osUseETime = 896
            osCompanyEBPStatus = 897
            osETimeIndex = 901
            osDBNGUIDKey = 908
            osMasterKeyAsmVer = 924
            osUseAuditTrail = 942
            osSEIN = 943
            osSUIN = 964
            osDateLastAccessTest = 985
            osCompanyUnused10 = -1
            osExtendedType = -1
            osFPPSEnabled = -1
            osCompanySpecial1GUID = 1048
            osDirDepActive = -1
            osDirDepAccountType = -1
            osDirDepAccountNumber = -1
            osDirDepRoutingNumber = -1
            osDirDepPreNtStat = -1
            osDirDepPreNtStatDate = -1
            osDirDepCashAccount = -1
            osDirDepFeeExpAccount = -1
            osDirDepPayRFrequency = -1
            osDirDepPayRDay = -1
            osDirDepPayRDayTwo = -1
            osDirDepNextPayRDate = -1
            osOldDirDepCreditLimit = -1
            osDirDepAuthorized = -1
            osDirDepPreNoteGUID = -1
            osArchiveDescription = -1
            osLastArchiveDate = -1
            osDirDepCreditLimit = -1
            ' Resets the first block's 1183, as in the version-11 branch.
            osLastUpdateCounter = -1

        Else '2006
            ' Below version 9, Name is still at 4, but CompanyUnused1 spans only 44 up to 75.
            ' Offsets from Address1 through CompanyUnused6 sit 9 bytes lower than in the version-9
            ' layout (84 − 9 = 75), and those from Contact through SUIN sit 18 lower (875 − 18 =
            ' 857).
            osVersion = 0
            osName = 4
            osCompanyUnused1 = 44
            osAddress1 = 75
            osAddress2 = 106
            osCity = 137
            osState = 158
            osZIP = 161
            osCountry = 174
            osArchiveDate = -1
            osFEIN = 190
            osCompanyUnused2 = 202
            osCompanyUnused3 = 214
            osIsCashBasis = 226
            osPostingType = 227
            osCompanyType = 229
            osModuleIsSetUp = 231
            osCompanyUnused4 = 251
            osDBN = 263
            osDBNServer = 284
            osEmail = 348
            osWebSite = 413
            osPhoneNumber = 669
            osFAXNumber = 690
            osCompanyUnused6 = 711
            osContact = 857
            osUseETime = 878
            osCompanyEBPStatus = 879
            osETimeIndex = 883
            osDBNGUIDKey = 890
            osMasterKeyAsmVer = 906
            osUseAuditTrail = 924
            osSEIN = 925
            osSUIN = 946
            osCompanyUnused10 = -1
            ' DateLastAccessTest has no position below version 9.
            osDateLastAccessTest = -1
            osExtendedType = -1
            osFPPSEnabled = -1
            ' After SUIN, this is the only offset in this branch that is not -1, and it matches
            ' the version-9 branch at 1048.
            osCompanySpecial1GUID = 1048
            osDirDepActive = -1
            osDirDepAccountType = -1
            osDirDepAccountNumber = -1
            osDirDepRoutingNumber = -1
            osDirDepPreNtStat = -1
            osDirDepPreNtStatDate = -1
            osDirDepCashAccount = -1
            osDirDepFeeExpAccount = -1
            osDirDepPayRFrequency = -1
            osDirDepPayRDay = -1
            osDirDepPayRDayTwo = -1
            osDirDepNextPayRDate = -1
            osOldDirDepCreditLimit = -1
            osDirDepAuthorized = -1
            osDirDepPreNoteGUID = -1
            osArchiveDescription = -1
            osLastArchiveDate = -1
            osDirDepCreditLimit = -1
            ' With this reset, no layout below version 12 keeps the 1183 from the first block for
            ' LastUpdateCounter.
            osLastUpdateCounter = -1

        End If
    End Sub
End Class
End Namespace
