' Exposes one sales tax code record to COM as typed properties over the record buffer selected by
' pbIndex. Initialize stores the buffer index, reads the version kept for that slot and lays out
' the field offsets, so it must run before any property is used; until then every offset is 0.
' Each property passes its offset and width to shared Get/Put helpers rather than holding the data
' itself.
Option Explicit

Namespace AvaTax_for_Peachtree
<ComClass("0035E5B9-CCF2-4a62-8B2D-D14598BE79CB", "8C592301-866B-4aa9-BACB-8C51A810FC29", "87005578-DF3E-45b2-BD3F-46BADCE98E41")> _
Public Class SalesTaxCode

    Private pbIndex As Short
    Private ptVersion As Double         ' Peachtree Version

    Private oAuthority As Short
    Private oDescription As Short
    Private oGUID As Short
    Private oLastUpdateCounter As Short
    Private oSalesTaxCode As Short
    Private oTaxFreight As Short

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function Initialize(ByVal pbNumber As Short) As Boolean

        pbIndex = pbNumber
        ' A negative index fails without reading the version or setting offsets, although pbIndex
        ' already holds it.
        If pbIndex < 0 Then
            Initialize = False
            Exit Function
        End If

        ptVersion = ThreadArray(pbIndex).PeachtreeVersion

        Call SetVersionData()

        Initialize = True


    End Function

    Public Function ClearRecord() As Short

        ' Clears the whole buffer for this slot and writes no field-specific values, unlike
        ' TaxAuthority.ClearRecord.
        Call ClearBuffer(pbIndex)

        ClearRecord = 0

    End Function

    Public Property Authority(ByVal Index As Short) As String
        Get
            Dim Indx As Short
            ' Five 9-character authority slots follow oAuthority; a limited index of 3 reads at 40
            ' + 2 * 9 = 58.
            Indx = LimitRange(1, 5, Index)

            Authority = GetString(pbIndex, oAuthority + ((Indx - 1S) * 9S), 9)
        End Get
        Set(ByVal Value As String)
            Dim Indx As Short
            Indx = LimitRange(1, 5, Index)

            Call PutString(pbIndex, oAuthority + ((Indx - 1S) * 9S), Value, 9)
        End Set
    End Property


    Public Property Description() As String
        Get
            Description = GetString(pbIndex, oDescription, 31)
        End Get
        Set(ByVal Value As String)
            Call PutString(pbIndex, oDescription, Value, 31)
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


    Public Property LastUpdateCounter() As Integer
        Get
            LastUpdateCounter = GetInt32(pbIndex, oLastUpdateCounter)
        End Get
        Set(ByVal Value As Integer)
            Call PutInt32(pbIndex, oLastUpdateCounter, Value)
        End Set
    End Property


    Public Property SalesTaxCode() As String
        Get
            SalesTaxCode = GetString(pbIndex, oSalesTaxCode, 9)
        End Get
        Set(ByVal Value As String)
            Call PutString(pbIndex, oSalesTaxCode, Value, 9)
        End Set
    End Property


    Public Property TaxFreight() As Boolean
        Get
            TaxFreight = GetBooleanFromByte(pbIndex, oTaxFreight)
        End Get
        Set(ByVal Value As Boolean)
            Call PutBooleanToByte(pbIndex, oTaxFreight, Value)
        End Set
    End Property


    ''' <summary>
    ''' The fixed layout puts the code at 0 (9 chars), the description at 9 (31 chars), the
    ''' authorities at 40 to 84 and the freight flag at 85. GUID exists from version 10 and the
    ''' update counter from version 14, and both get -1 in older versions.
    ''' </summary>
    Private Sub SetVersionData()

        oSalesTaxCode = 0
        oDescription = 9
        oAuthority = 40
        oTaxFreight = 85
        If (ptVersion >= 10#) Then
            oGUID = 87
        Else
            oGUID = -1
        End If
        If (ptVersion >= 14#) Then
            oLastUpdateCounter = 103
        Else
            oLastUpdateCounter = -1
        End If

    End Sub
End Class
End Namespace
