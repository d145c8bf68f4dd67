' Exposes one sales tax authority record to COM as typed properties over the record buffer
' selected by pbIndex. Initialize stores the buffer index, reads the version kept for that slot
' and picks one of five field layouts, so it must run before any property is used. ID, Name and
' Rate never move. The later fields shift as versions grow, and several are given -1 in versions
' that lack them. Each property hands its offset and width to shared Get/Put helpers.
Option Explicit

Namespace AvaTax_for_Peachtree
<ComClass("EC14746F-D20C-4e0f-B650-AC6FD9D5B008", "C12A6102-BC42-42cb-A7A6-A3BF211D7F03", "16E38F1B-16D2-46ad-9A09-8F3386478BC8")> _
Public Class TaxAuthority

    'Offset for each field
    ' from the beginning of the SLTX record

    Private pbIndex As Short
    Private ptVersion As Double         ' Peachtree Version

    Private oAccountIndex As Short
    Private oGUID As Short
    Private oID As Short
    Private oLastModified As Short
    Private oLastUpdateCounter As Short
    Private oName As Short
    Private oRate As Short
    Private oRate2 As Short
    Private oTaxBasis As Short
    Private oTaxChangeAt As Short
    Private oTaxUsesFormula As Short
    Private oVendorIndex As Short

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        pbIndex = pbNumber
        ' A negative index returns False before the version is read, leaving every offset at 0.
        If pbIndex < 0 Then
            Initialize = False
            Exit Function
        End If

        ptVersion = ThreadArray(pbIndex).PeachtreeVersion

        Call SetVersionData()

        Initialize = True


    End Function

    Public Function ClearRecord() As Short

        ' After the buffer is cleared, the three amount fields are written with 0 through
        ' PutAmount, so they hold an amount value rather than whatever ClearBuffer leaves.
        Call ClearBuffer(pbIndex)

        Call PutAmount(pbIndex, oRate, 0)
        Call PutAmount(pbIndex, oRate2, 0)
        Call PutAmount(pbIndex, oTaxChangeAt, 0)

        ClearRecord = 0

    End Function


    Public Property AccountIndex() As Integer
        Get
            AccountIndex = GetInt32(pbIndex, oAccountIndex)
        End Get
        Set(ByVal Value As Integer)
            Call PutInt32(pbIndex, oAccountIndex, Value)
        End Set
    End Property


    Public Property GUID() As String
        Get
            GUID = GetGUID(pbIndex, oGUID)
        End Get
        Set(ByVal Value As String)
            Call PutGuid(pbIndex, oGUID, Value)
        End Set
    End Property


    Public Property ID() As String
        Get
            ID = GetString(pbIndex, oID, 9)
        End Get
        Set(ByVal Value As String)
            Call PutString(pbIndex, oID, Value, 9)
        End Set
    End Property

    ''' <summary>
    ''' The field is stored as a 64-bit timestamp and converted to and from date text by
    ''' TimestampToDatetime and DatetimeToTimestamp.
    ''' </summary>
    Public Property LastModified() As String
        Get
            LastModified = TimestampToDatetime(GetInt64(pbIndex, oLastModified))
        End Get
        Set(ByVal Value As String)
            ' The timestamp starts at 0 and is passed to DatetimeToTimestamp; its value after that
            ' call is what gets written.
            Dim timestamp As Int64

            Call DatetimeToTimestamp(Value, timestamp)
            Call PutInt64(pbIndex, oLastModified, timestamp)
        End Set
    End Property


    Public Property LastUpdateCounter() As Integer
        Get
            LastUpdateCounter = GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal Value As Integer)
            Call PutInt32(pbIndex, oLastUpdateCounter, Value)
        End Set
    End Property


    Public Property Name() As String
        Get
            Name = GetString(pbIndex, oName, 31)
        End Get
        Set(ByVal Value As String)
            Call PutString(pbIndex, oName, Value, 31)
        End Set
    End Property


    Public Property Rate() As Double
        Get
            Rate = GetAmount(pbIndex, oRate)
        End Get
        Set(ByVal Value As Double)
            Call PutAmount(pbIndex, oRate, Value)
        End Set
    End Property


    Public Property Rate2() As Double
        Get
            Rate2 = GetAmount(pbIndex, oRate2)
        End Get
        Set(ByVal Value As Double)
            Call PutAmount(pbIndex, oRate2, Value)
        End Set
    End Property


    Public Property TaxBasis() As Integer
        Get
            TaxBasis = GetInt32(pbIndex, oTaxBasis)
        End Get
        Set(ByVal Value As Integer)
            Call PutInt32(pbIndex, oTaxBasis, Value)
        End Set
    End Property


    Public Property TaxChangeAt() As Double
        Get
            TaxChangeAt = GetAmount(pbIndex, oTaxChangeAt)
        End Get
        Set(ByVal Value As Double)
            Call PutAmount(pbIndex, oTaxChangeAt, Value)
        End Set
    End Property


    Public Property TaxUsesFormula() As Boolean
        Get
            TaxUsesFormula = GetBooleanFromByte(pbIndex, oTaxUsesFormula)
        End Get
        Set(ByVal Value As Boolean)
            Call PutBooleanToByte(pbIndex, oTaxUsesFormula, Value)
        End Set
    End Property


    Public Property VendorIndex() As Integer
        Get
            VendorIndex = GetInt32(pbIndex, oVendorIndex)
        End Get
        Set(ByVal Value As Integer)
            Call PutInt32(pbIndex, oVendorIndex, Value)
        End Set
    End Property


    ''' <summary>
    ''' ID at 0 (9 chars) and Name at 9 (31 chars) end at 40, where Rate starts in every layout.
    ''' </summary>
    Private Sub SetVersionData()
        oID = 0
        oName = 9
        oRate = 40
        ' From version 19 on, Rate, Rate2 and TaxChangeAt each sit 20 bytes before the next field,
        ' against 12 in the version 13 layout and 8 in the version 10 and 11 layouts.
        If ptVersion >= 19# Then
            oRate2 = 60
            oTaxUsesFormula = 80
            oTaxChangeAt = 81
            oTaxBasis = 101
            oAccountIndex = 105
            oVendorIndex = 109
            oGUID = 113
            oLastUpdateCounter = 129
            oLastModified = 133
        ElseIf ptVersion >= 13# Then
            oRate2 = 52
            oTaxUsesFormula = 64
            oTaxChangeAt = 65
            oTaxBasis = 77
            oAccountIndex = 81
            oVendorIndex = 85
            oGUID = 89
            oLastUpdateCounter = 105
            oLastModified = 109
        ElseIf ptVersion >= 11# Then
            oRate2 = 48
            oTaxUsesFormula = 56
            oTaxChangeAt = 57
            oTaxBasis = 65
            oAccountIndex = 69
            oVendorIndex = 73
            oGUID = 94
            oLastUpdateCounter = -1
            oLastModified = -1
        ElseIf ptVersion >= 10# Then
            oRate2 = 48
            oTaxUsesFormula = 56
            oTaxChangeAt = 57
            oTaxBasis = 65
            oAccountIndex = -1
            oVendorIndex = 85
            oGUID = 106
            oLastUpdateCounter = -1
            oLastModified = -1
        Else
            oRate2 = -1
            oTaxUsesFormula = -1
            oTaxChangeAt = -1
            oTaxBasis = -1
            oAccountIndex = -1
            oVendorIndex = 64
            oGUID = -1
            oLastUpdateCounter = -1
            oLastModified = -1
        End If

    End Sub
End Class
End Namespace
