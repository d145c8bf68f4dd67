' Exposes one address record as COM-visible typed properties that read and write fixed-width
' fields in a record buffer shared through Globals. Initialize binds the object to a thread index,
' reads that thread's version number and then calls SetVersionData, which fixes the byte offset of
' each field. Each property passes its offset to the Globals get and put helpers, and string
' properties also pass a field width. The object holds no record data of its own, so whatever
' fills the buffer for that index decides what the properties return. Initialize must succeed
' before any property is used.
Namespace AvaTax_for_Peachtree
<ComClass("085268FC-4858-4de6-9ED4-E19A309A39C7", "DC98C011-EA8D-453f-8BB4-F32574BC736D", "1F39C5A5-ECAE-4dba-9E9A-B57CE0671E16")> Public Class Addresses

	'++ AddressData
	Private pbIndex As Short
	''' <summary>
	''' Version read at Initialize; a value of 14 or more selects the longer layout in
	''' SetVersionData.
	''' </summary>
	Private ptVersion As Double
	' Offsets
	Private oAddressRecordNumber As Short
	Private oCustomerRecordNumber As Short
	Private oVendorRecordNumber As Short
	Private oAddressTypeNumber As Short
	Private oAddressTypeDesc As Short
	Private oName As Short
	Private oAddressLine1 As Short
	Private oAddressLine2 As Short
	Private oCity As Short
	Private oState As Short
	Private oZIP As Short
	Private oCountry As Short
	Private oGUID As Short
	Private oTaxCode As Short
	Private oLastUpdateCounter As Short

	''' <summary>
	''' Returns False for a negative index without reading the version or setting offsets, so
	''' callers must check the result before using any property.
	''' </summary>
	Public Function Initialize(ByVal pbNumber As Short) As Boolean
		pbIndex = pbNumber
		If pbIndex < 0 Then
			Return False
		Else
			ptVersion = Globals.ThreadArray(pbIndex).PeachtreeVersion
			SetVersionData()
			Return True
		End If
	End Function

	''' <summary>
	''' Clears the whole buffer for this index, not just the address fields, and always returns 0.
	''' </summary>
	Public Function ClearRecord() As Short
		Call Globals.ClearBuffer(pbIndex)
		Return 0
	End Function

	Public Property AddressRecordNumber() As Integer
		Get
			Return Globals.GetInt32(pbIndex, oAddressRecordNumber)
		End Get
		Set(ByVal value As Integer)
			Call Globals.PutInt32(pbIndex, oAddressRecordNumber, value)
		End Set
	End Property

	Public Property CustomerRecordNumber() As Integer
		Get
			Return Globals.GetInt32(pbIndex, oCustomerRecordNumber)
		End Get
		Set(ByVal value As Integer)
			Call Globals.PutInt32(pbIndex, oCustomerRecordNumber, value)
		End Set
	End Property

	Public Property VendorRecordNumber() As Integer
		Get
			Return Globals.GetInt32(pbIndex, oVendorRecordNumber)
		End Get
		Set(ByVal value As Integer)
			Call Globals.PutInt32(pbIndex, oVendorRecordNumber, value)
		End Set
	End Property

	Public Property AddressTypeNumber() As Integer
		Get
			Return Globals.GetInt32(pbIndex, oAddressTypeNumber)
		End Get
		Set(ByVal value As Integer)
			Call Globals.PutInt32(pbIndex, oAddressTypeNumber, value)
		End Set
	End Property

	Public Property AddressTypeDesc() As String
		Get
			' Each string width matches the gap to the next offset, e.g. 37 minus 16 gives the 21
			' used here.
			Return Globals.GetString(pbIndex, oAddressTypeDesc, 21)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oAddressTypeDesc, value, 21)
		End Set
	End Property

	Public Property Name() As String
		Get
			Return Globals.GetString(pbIndex, oName, 40)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oName, value, 40)
		End Set
	End Property

	Public Property AddressLine1() As String
		Get
			Return Globals.GetString(pbIndex, oAddressLine1, 31)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oAddressLine1, value, 31)
		End Set
	End Property

	Public Property AddressLine2() As String
		Get
			Return Globals.GetString(pbIndex, oAddressLine2, 31)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oAddressLine2, value, 31)
		End Set
	End Property

	Public Property City() As String
		Get
			Return Globals.GetString(pbIndex, oCity, 21)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oCity, value, 21)
		End Set
	End Property

	Public Property State() As String
		Get
			Return Globals.GetString(pbIndex, oState, 3)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oState, value, 3)
		End Set
	End Property

	Public Property ZIP() As String
		Get
			Return Globals.GetString(pbIndex, oZIP, 13)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oZIP, value, 13)
		End Set
	End Property

	Public Property Country() As String
		Get
			Return Globals.GetString(pbIndex, oCountry, 16)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oCountry, value, 16)
		End Set
	End Property

	Public Property GUID() As String
		Get
			' Read and written through the GUID helpers rather than as text; only the version 14
			' layout gives it a real offset.
			Return Globals.GetGUID(pbIndex, oGUID)
		End Get
		Set(ByVal value As String)
			Call Globals.PutGuid(pbIndex, oGUID, value)
		End Set
	End Property

	Public Property TaxCode() As String
		Get
			Return Globals.GetString(pbIndex, oTaxCode, 9)
		End Get
		Set(ByVal value As String)
			Call Globals.PutString(pbIndex, oTaxCode, value, 9)

		End Set
	End Property

	Public Property LastUpdateCounter() As Integer
		Get
			Return Globals.GetInt32(pbIndex, oLastUpdateCounter)
		End Get
		Set(ByVal value As Integer)
			Call Globals.PutInt32(pbIndex, oLastUpdateCounter, value)
		End Set
	End Property

	''' <summary>
	''' Fields are packed back to back, so each offset is the previous offset plus its width, e.g.
	''' Name at 37 plus 40 gives AddressLine1 at 77, and Country at 176 plus 16 gives 192.
	''' </summary>
	Protected Sub SetVersionData()
		oAddressRecordNumber = 0
		oCustomerRecordNumber = 4
		oVendorRecordNumber = 8
		oAddressTypeNumber = 12
		oAddressTypeDesc = 16
		oName = 37
		oAddressLine1 = 77
		oAddressLine2 = 108
		oCity = 139
		oState = 160
		oZIP = 163
		oCountry = 176
		' From version 14 a 16-byte GUID sits at 192, which pushes TaxCode to 208 and places the
		' counter at 217, right after the 9-wide TaxCode.
		If ptVersion >= 14 Then
			oGUID = 192
			oTaxCode = 208
			oLastUpdateCounter = 217
		Else
			' Older layouts have no GUID or counter, so both get -1 and TaxCode follows Country
			' directly at 192.
			oGUID = -1
			oTaxCode = 192
			oLastUpdateCounter = -1
		End If
	End Sub

	'-- AddressData

End Class
End Namespace
