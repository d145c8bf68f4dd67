Option Explicit On

Imports System.Runtime.InteropServices

Namespace AvaTax_for_Peachtree
''' <summary>
''' The PawCom2 core: the position-block slots that every Btrieve instance and record class shares,
''' and the helpers that read and write typed fields in a slot's data and key buffers. Strings are
''' one byte per character and NUL-terminated, and a field's width includes the terminator. A
''' negative offset (NULL_OFFSET, MethodNotSupported, MethodNotYetSupported) marks a field that the
''' layout lacks: it reads back the type's default and writes nothing.
''' </summary>
Public Module Globals

    ''' <summary>
    ''' One position block with its buffers and what btOpen learned of the file.
    ''' </summary>
    Public Class PositionBlock
        Public PB(0 To 127) As Byte
        Public DataBuffer As IntPtr = Marshal.AllocHGlobal(DataBufferSize)
        Public DataBufferLength As Integer
        Public KeyBuffer(0 To 254) As Byte
        Public KeyBufferLength As Byte
        Public Filename(0 To 254) As Byte
        Public IsOpen As Boolean
        Public RecordLength As Integer
        Public PageSize As Int16
        Public NumberOfIndices As Byte
        Public FileVersionNumber As Byte
        Public NumberOfRecords As Int32
        Public FileFlags As Int16
        Public NumberOfUnusedDuplicatePointers As Byte
        Public Key() As KeySpec
        Public PeachtreeVersion As Double

        ''' <summary>
        ''' Releases the slot: it is no longer open and its position is forgotten.
        ''' </summary>
        Public Sub Inactivate()
            IsOpen = False
            Array.Clear(PB, 0, PB.Length)
        End Sub
    End Class

    Public Structure KeySpec
        Public Position As Int16
        Public Length As Int16
        Public Flags As Int16
        Public UniqueValues As Int32
        Public ExtendedDataType As Byte
        Public KeyNumber As Byte
    End Structure

    Public Const DataBufferSize As Integer = 33024
    Private Const MaxPositionBlocks As Integer = 4096

    Public ThreadArray() As PositionBlock = New PositionBlock() {}
    Private ReadOnly SlotLock As New Object
    Public Status As Int16
    Public RecKeyNum As Int16
    Public PTVersion As Double

    Public gblCompanyPath As String = ""
    Public gblCompanyName As String = ""
    Public gblCompanyVersion As String = ""
    Public gblSelectCompanyCancelled As Boolean

    ' Offsets of the fields of an address block (name, two lines, city, state, ZIP, country).
    Public osAddressName As Short
    Public osAddressNameSize As Short
    Public osAddressAddr1 As Short
    Public osAddressAddr2 As Short
    Public osAddressCity As Short
    Public osAddressState As Short
    Public osAddressZipcode As Short
    Public osAddressCountry As Short

    ''' <summary>
    ''' The first slot that is not open, or a new one when all are; -1 when no more can be made.
    ''' </summary>
    Public Function GetPositionBlock() As Short
        SyncLock SlotLock
            For i As Integer = 0 To ThreadArray.Length - 1
                If Not ThreadArray(i).IsOpen Then Return CShort(i)
            Next
            If ThreadArray.Length >= MaxPositionBlocks Then Return -1
            ReDim Preserve ThreadArray(ThreadArray.Length)
            ThreadArray(ThreadArray.Length - 1) = New PositionBlock
            Return CShort(ThreadArray.Length - 1)
        End SyncLock
    End Function

    ''' <summary>
    ''' Records an error raised around a Btrieve call.
    ''' </summary>
    Public Sub SaveError(ByVal Source As String, ByVal Number As Integer, ByVal Description As String)
        Trace.WriteLine(Source & " (" & Number & "): " & Description)
    End Sub

    Public Function LimitRange(ByVal Low As Integer, ByVal High As Integer, ByVal Value As Integer) As Integer
        If Value < Low Then Return Low
        If Value > High Then Return High
        Return Value
    End Function

    ''' <summary>
    ''' The owner name the file was given; a company's files here have none.
    ''' </summary>
    Public Function GetOwner(ByVal Filename As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' The internal release number (year minus 1993, for example 21) of the company whose file
    ''' this is, from the VERSION.TXT of its folder; 0 without one.
    ''' </summary>
    Public Function PeachtreeVersion(ByVal Filename As String) As Double
        Dim Flavor As String = ""
        Dim Version As Double
        Dim Folder As String = Filename.Substring(0, Math.Max(0, Filename.LastIndexOfAny(New Char() {"\"c, "/"c})))
        VersionInfo(Folder, Flavor, Version)
        If Version > 1993 Then Version = Math.Round(Version - 1993, 1)
        Return Version
    End Function

    ''' <summary>
    ''' A timestamp is a time held as the number yyyyMMddHHmmss; 0 is no time.
    ''' </summary>
    Public Function TimestampToDatetime(ByVal Timestamp As Long) As String
        If Timestamp <= 0 Then Return ""
        Return Timestamp.ToString("00000000000000")
    End Function

    Public Sub DatetimeToTimestamp(ByVal Value As String, ByRef Timestamp As Long)
        Dim Parsed As Date
        If Value IsNot Nothing AndAlso Value.Length = 14 AndAlso Long.TryParse(Value, Timestamp) Then Exit Sub
        If Date.TryParse(Value, Parsed) Then
            Timestamp = Long.Parse(Parsed.ToString("yyyyMMddHHmmss"))
        Else
            Timestamp = 0
        End If
    End Sub

    Public Sub GetAddressOffsets()
        osAddressName = 0
        osAddressNameSize = 40
        osAddressAddr1 = 40
        osAddressAddr2 = 71
        osAddressCity = 102
        osAddressState = 123
        osAddressZipcode = 126
        osAddressCountry = 139
    End Sub

    Public Sub ClearBuffer(ByVal pbIndex As Integer)
        Dim Zeros(DataBufferSize - 1) As Byte
        Marshal.Copy(Zeros, 0, ThreadArray(pbIndex).DataBuffer, DataBufferSize)
    End Sub

    Private Function Buffer(ByVal pbIndex As Integer) As IntPtr
        Return ThreadArray(pbIndex).DataBuffer
    End Function

    Public Function GetString(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Length As Integer) As String
        If Offset < 0 Then Return ""
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To Length - 1
            Dim b As Byte = Marshal.ReadByte(Buffer(pbIndex), Offset + i)
            If b = 0 Then Exit For
            sb.Append(ChrW(b))
        Next
        Return sb.ToString
    End Function

    Public Sub PutString(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As String, ByVal Length As Integer)
        If Offset < 0 OrElse Length <= 0 Then Exit Sub
        If Value Is Nothing Then Value = ""
        For i As Integer = 0 To Length - 1
            Dim b As Byte = 0
            If i < Length - 1 AndAlso i < Value.Length Then b = CByte(AscW(Value(i)) And &HFF)
            Marshal.WriteByte(Buffer(pbIndex), Offset + i, b)
        Next
    End Sub

    Public Function GetByte(ByVal pbIndex As Integer, ByVal Offset As Integer) As Byte
        If Offset < 0 Then Return 0
        Return Marshal.ReadByte(Buffer(pbIndex), Offset)
    End Function

    Public Sub PutByte(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Byte)
        If Offset >= 0 Then Marshal.WriteByte(Buffer(pbIndex), Offset, Value)
    End Sub

    Public Function GetBooleanFromByte(ByVal pbIndex As Integer, ByVal Offset As Integer) As Boolean
        Return GetByte(pbIndex, Offset) <> 0
    End Function

    Public Sub PutBooleanToByte(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Boolean)
        PutByte(pbIndex, Offset, If(Value, CByte(1), CByte(0)))
    End Sub

    Public Function GetInt16(ByVal pbIndex As Integer, ByVal Offset As Integer) As Int16
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt16(Buffer(pbIndex), Offset)
    End Function

    Public Function GetUInt16(ByVal pbIndex As Integer, ByVal Offset As Integer) As UInt16
        If Offset < 0 Then Return 0
        Return CUShort(Marshal.ReadInt16(Buffer(pbIndex), Offset) And &HFFFF)
    End Function

    Public Sub PutInt16(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Int16)
        If Offset >= 0 Then Marshal.WriteInt16(Buffer(pbIndex), Offset, Value)
    End Sub

    Public Function GetInt32(ByVal pbIndex As Integer, ByVal Offset As Integer) As Int32
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt32(Buffer(pbIndex), Offset)
    End Function

    Public Sub PutInt32(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Int32)
        If Offset >= 0 Then Marshal.WriteInt32(Buffer(pbIndex), Offset, Value)
    End Sub

    Public Function GetInt64(ByVal pbIndex As Integer, ByVal Offset As Integer) As Int64
        If Offset < 0 Then Return 0
        Return Marshal.ReadInt64(Buffer(pbIndex), Offset)
    End Function

    Public Sub PutInt64(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Int64)
        If Offset >= 0 Then Marshal.WriteInt64(Buffer(pbIndex), Offset, Value)
    End Sub

    Public Function GetDouble(ByVal pbIndex As Integer, ByVal Offset As Integer) As Double
        If Offset < 0 Then Return 0
        Return BitConverter.Int64BitsToDouble(Marshal.ReadInt64(Buffer(pbIndex), Offset))
    End Function

    Public Sub PutDouble(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Double)
        If Offset >= 0 Then Marshal.WriteInt64(Buffer(pbIndex), Offset, BitConverter.DoubleToInt64Bits(Value))
    End Sub

    ''' <summary>
    ''' The width of a packed amount in the slot's file: 12 bytes before 19, 20 bytes from 19.
    ''' Below 13, GetAmount and PutAmount keep an 8-byte IEEE double instead.
    ''' </summary>
    Private Function DecimalWidth(ByVal pbIndex As Integer) As Integer
        If ThreadArray(pbIndex).PeachtreeVersion >= 19 Then Return 20
        Return 12
    End Function

    ' The 12- and 20-byte amounts are Btrieve's packed DECIMAL: two digits a byte, most significant
    ' first, the last nibble the sign (&HF positive, &HD negative), with DecimalPlaces implied
    ' decimals.
    Private Const DecimalPlaces As Integer = 8

    Public Function GetDecimal(ByVal pbIndex As Integer, ByVal Offset As Integer) As Decimal
        If Offset < 0 Then Return 0
        Dim Width As Integer = DecimalWidth(pbIndex)
        Dim Digits As New System.Text.StringBuilder
        For i As Integer = 0 To Width - 1
            Dim b As Byte = Marshal.ReadByte(Buffer(pbIndex), Offset + i)
            Digits.Append(CStr((b >> 4) And &HF))
            If i < Width - 1 Then Digits.Append(CStr(b And &HF))
        Next
        Dim Sign As Integer = Marshal.ReadByte(Buffer(pbIndex), Offset + Width - 1) And &HF
        Dim Value As Decimal = Decimal.Parse(Digits.ToString.TrimStart("0"c).PadLeft(1, "0"c), Globalization.CultureInfo.InvariantCulture)
        Value /= CDec(10 ^ DecimalPlaces)
        If Sign = &HD Then Value = -Value
        Return Value
    End Function

    Public Sub PutDecimal(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Decimal)
        If Offset < 0 Then Exit Sub
        Dim Width As Integer = DecimalWidth(pbIndex)
        Dim Digits As String = Decimal.Round(Math.Abs(Value) * CDec(10 ^ DecimalPlaces), 0).ToString("0", Globalization.CultureInfo.InvariantCulture)
        Digits = Digits.PadLeft(Width * 2 - 1, "0"c) & If(Value < 0, "D", "F")
        For i As Integer = 0 To Width - 1
            Marshal.WriteByte(Buffer(pbIndex), Offset + i, Convert.ToByte(Digits.Substring(i * 2, 2), 16))
        Next
    End Sub

    Public Function GetAmount(ByVal pbIndex As Integer, ByVal Offset As Integer) As Double
        If ThreadArray(pbIndex).PeachtreeVersion < 13 Then Return GetDouble(pbIndex, Offset)
        Return CDbl(GetDecimal(pbIndex, Offset))
    End Function

    Public Sub PutAmount(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Double)
        If ThreadArray(pbIndex).PeachtreeVersion < 13 Then
            PutDouble(pbIndex, Offset, Value)
        Else
            PutDecimal(pbIndex, Offset, CDec(Value))
        End If
    End Sub

    ' A BTDate is Btrieve's DATE: day, month, then the year as a 16-bit integer. All zero is no
    ' date.
    Private Function DateBytes(ByVal Value As Date) As Byte()
        If Value = Date.MinValue Then Return New Byte(3) {}
        Return New Byte() {CByte(Value.Day), CByte(Value.Month), CByte(Value.Year And &HFF), CByte(Value.Year >> 8)}
    End Function

    Public Function GetBTDate(ByVal pbIndex As Integer, ByVal Offset As Integer) As Date
        If Offset < 0 Then Return Nothing
        Dim Day As Integer = Marshal.ReadByte(Buffer(pbIndex), Offset)
        Dim Month As Integer = Marshal.ReadByte(Buffer(pbIndex), Offset + 1)
        Dim Year As Integer = Marshal.ReadInt16(Buffer(pbIndex), Offset + 2)
        If Day = 0 OrElse Month = 0 OrElse Year <= 0 Then Return Nothing
        Return New Date(Year, Month, Day)
    End Function

    Public Sub PutBTDate(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Date)
        If Offset >= 0 Then Marshal.Copy(DateBytes(Value), 0, Buffer(pbIndex) + Offset, 4)
    End Sub

    Private Function GuidBytes(ByVal Value As String) As Byte()
        Dim g As Guid
        If Value Is Nothing OrElse Not Guid.TryParse(Value, g) Then Return New Byte(15) {}
        Return g.ToByteArray
    End Function

    Public Function GetGUID(ByVal pbIndex As Integer, ByVal Offset As Integer) As String
        If Offset < 0 Then Return ""
        Dim b(15) As Byte
        Marshal.Copy(Buffer(pbIndex) + Offset, b, 0, 16)
        Return "{" & New Guid(b).ToString & "}"
    End Function

    Public Sub PutGuid(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As String)
        If Offset >= 0 Then Marshal.Copy(GuidBytes(Value), 0, Buffer(pbIndex) + Offset, 16)
    End Sub

    ' The key-buffer writers put the same forms into the slot's key buffer.
    Private Sub PutKeyBytes(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Data() As Byte)
        If Offset >= 0 Then Array.Copy(Data, 0, ThreadArray(pbIndex).KeyBuffer, Offset, Math.Min(Data.Length, 255 - Offset))
    End Sub

    Public Sub PutKeyString(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Text As String, ByVal Length As Integer)
        Dim Data(Math.Max(Length, 0) - 1) As Byte
        If Text Is Nothing Then Text = ""
        For i As Integer = 0 To Math.Min(Length, Text.Length) - 1
            Data(i) = CByte(AscW(Text(i)) And &HFF)
        Next
        PutKeyBytes(pbIndex, Offset, Data)
    End Sub

    Public Sub PutKeyByte(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Byte)
        PutKeyBytes(pbIndex, Offset, New Byte() {Value})
    End Sub

    Public Sub PutKeyInt16(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Int16)
        PutKeyBytes(pbIndex, Offset, BitConverter.GetBytes(Value))
    End Sub

    Public Sub PutKeyInt32(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Int32)
        PutKeyBytes(pbIndex, Offset, BitConverter.GetBytes(Value))
    End Sub

    Public Sub PutKeyGUID(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As String)
        PutKeyBytes(pbIndex, Offset, GuidBytes(Value))
    End Sub

    Public Sub PutKeyBTDate(ByVal pbIndex As Integer, ByVal Offset As Integer, ByVal Value As Date)
        PutKeyBytes(pbIndex, Offset, DateBytes(Value))
    End Sub

End Module
End Namespace
