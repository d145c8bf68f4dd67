' Reads and writes the fields of an audit trail record in a per-thread record buffer by fixed byte
' offsets, and picks the offset layout from the version value stored for that thread. Initialize
' must run first: it saves the thread index, reads the version from ThreadArray and calls
' SetVersionData, which fills every os field. Until then the index and all offsets are 0. Each
' property then passes the saved index and its offset, plus a byte width for strings, to the GetX
' and PutX buffer helpers, so one instance only touches the buffer of the thread it was set up
' for.
Option Strict Off
Option Explicit On

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Namespace AvaTax_for_Peachtree
''' <summary>
''' The three GUIDs given to ComClass fix the COM class, interface and event identities that COM
''' clients bind to, so they must stay the same from build to build.
''' </summary>
<Microsoft.VisualBasic.ComClass("345D3F6A-8830-4e2b-97EE-E9DD6869234B", "F0FA324F-E860-4fec-9F25-0CCE2C2CEA7F", "92644484-7C8C-4881-B0A6-EDD874404A3F")> Public Class AuditTrail

	''' <summary>
	''' Slot in ThreadArray and the buffer index passed to every Get and Put helper; only Initialize
	''' sets it.
	''' </summary>
	Private pbIndex As Short         'position block index
	''' <summary>
	''' Read once in Initialize; SetVersionData compares it against 9, 13, 14 and 19, and the
	''' TransactionID width check compares it against 14.
	''' </summary>
	Private ptVersion As Double      'Version number

	'position constants
	Private osActionCode As Short
	Private osAmount As Short
	''' <summary>
	''' SetVersionData sets this and osTicketType to -1 in layouts below 9, where neither field has
	''' a slot; NRecord and TicketType pass that -1 on unchanged.
	''' </summary>
	Private osNRecord As Short
	Private osTicketType As Short
	Private osTimeStamp As Short
	Private osTransactionID As Short
	Private osTransactionReference As Short
	Private osTransactionType As Short
	Private osUserID As Short
	Private osWindowName As Short

	''' <summary>
	''' A negative index returns False and leaves the version and offsets as they were. Otherwise
	''' the version has to be stored before SetVersionData runs, because the layout is chosen from
	''' it.
	''' </summary>
	Public Function Initialize(ByVal ThreadIndex As Short) As Boolean

		pbIndex = ThreadIndex
		If pbIndex < 0 Then
			Initialize = False
			Exit Function
		End If
		ptVersion = ThreadArray(pbIndex).PeachtreeVersion

		SetVersionData()

		Initialize = True

	End Function

	''' <summary>
	''' Clears this thread's buffer, then writes a zero Amount through PutAmount, so the amount
	''' field ends up holding PutAmount's encoding of 0 whatever ClearBuffer writes there.
	''' </summary>
	Public Function ClearRecord() As Short
		ClearBuffer(pbIndex)
		PutAmount(pbIndex, osAmount, 0)

	End Function
	Public Property ActionCode() As Short
		Get
			ActionCode = GetInt16(pbIndex, osActionCode)
		End Get
		Set(ByVal Value As Short)
			PutInt16(pbIndex, osActionCode, Value)
		End Set
	End Property
	''' <summary>
	''' The parameter hides the ActionCode property, so this describes the code passed in, not the
	''' stored one. Unknown codes give vbNullString (Nothing), while TransactionTypeDescription
	''' gives String.Empty.
	''' </summary>
	Public ReadOnly Property ActionCodeDescription(ByVal ActionCode As Short) As String
		Get
			Select Case ActionCode
				Case 0
					ActionCodeDescription = "Delete"
				Case 1
					ActionCodeDescription = "Add"
				Case 2
					ActionCodeDescription = "Change"
				Case Else
					ActionCodeDescription = vbNullString
			End Select

		End Get
	End Property
	Public Property Amount() As Double
		Get
			Amount = GetAmount(pbIndex, osAmount)

		End Get
		Set(ByVal Value As Double)
			PutAmount(pbIndex, osAmount, Value)

		End Set
	End Property
	''' <summary>
	''' The field holds a 32-bit count of seconds counted from 1970-01-01, with that epoch shifted
	''' into local time by ToLocalTime.
	''' </summary>
	Public Property TimeStamp() As Date
		Get
			'Conversion factor from 32 bit PVX time to VBDate.

			Dim TimeStampConversion As Date = TimeZone.CurrentTimeZone.ToLocalTime(New DateTime(1970, 1, 1, 0, 0, 0))

			' Seconds times 10,000,000 gives ticks, which are added to the local epoch; a stored
			' 86400 gives 864,000,000,000 ticks, one day after that epoch.
			Dim retVal As Long = (GetInt32(pbIndex, osTimeStamp) * 10000000L) + TimeStampConversion.Ticks

			TimeStamp = New Date(retVal)
			' A result that falls in daylight saving time is moved forward by that year's daylight
			' delta, for example one hour.
			If TimeZone.CurrentTimeZone.IsDaylightSavingTime(TimeStamp) Then
				Dim daylightTime As System.Globalization.DaylightTime = TimeZone.CurrentTimeZone.GetDaylightChanges(TimeStamp.Year)
				TimeStamp = TimeStamp + daylightTime.Delta
			End If

		End Get
		Set(ByVal Value As Date)
			'Conversion factor from 32 bit PVX time to VBDate.
			Dim TimeStampConversion As Date = TimeZone.CurrentTimeZone.ToLocalTime(New DateTime(1970, 1, 1, 0, 0, 0))

			Dim tickCount As Long
			Dim tmpdate As Date = Value

			' Mirrors the getter in reverse order: the daylight delta is taken off first, then the
			' local epoch is subtracted.
			If TimeZone.CurrentTimeZone.IsDaylightSavingTime(tmpdate) Then
				Dim daylightTime As System.Globalization.DaylightTime = TimeZone.CurrentTimeZone.GetDaylightChanges(tmpdate.Year)
				tmpdate = tmpdate - daylightTime.Delta
			End If

			tickCount = tmpdate.Ticks - TimeStampConversion.Ticks
			' Dividing by 10,000,000 turns ticks back into seconds, so dates must lie within the
			' range a 32-bit seconds count can hold.
			PutInt32(pbIndex, osTimeStamp, tickCount / 10000000)
		End Set
	End Property
	Public Property NRecord() As Integer
		Get
			NRecord = GetInt32(pbIndex, osNRecord)

		End Get
		Set(ByVal Value As Integer)
			PutInt32(pbIndex, osNRecord, Value)

		End Set
	End Property
	Public Property TicketType() As Short
		Get
			TicketType = GetInt16(pbIndex, osTicketType)

		End Get
		Set(ByVal Value As Short)
			PutInt16(pbIndex, osTicketType, Value)

		End Set
	End Property
	Public Property TransactionID() As String
		Get
			' The width grows from 21 bytes below version 14 to 31 bytes from 14 on, matching
			' SetVersionData, where ActionCode follows at 65 + 21 = 86 or 65 + 31 = 96.
			If ptVersion < 14 Then
				'20 + 1 bytes on 12, 13
				TransactionID = GetString(pbIndex, osTransactionID, 20 + 1)
			Else
				'30 + 1 bytes on 14, 15
				TransactionID = GetString(pbIndex, osTransactionID, 30 + 1)
			End If
		End Get
		Set(ByVal Value As String)
			If ptVersion < 14 Then
				'20 + 1 bytes on 12, 13
				PutString(pbIndex, osTransactionID, Value, 20 + 1)
			Else
				'30 + 1 bytes on 14, 15
				PutString(pbIndex, osTransactionID, Value, 30 + 1)
			End If
		End Set
	End Property
	''' <summary>
	''' Takes 40 bytes from offset 25 and ends exactly where TransactionID starts at 65, in every
	''' layout.
	''' </summary>
	Public Property TransactionReference() As String
		Get
			TransactionReference = GetString(pbIndex, osTransactionReference, 40)
		End Get
		Set(ByVal Value As String)
			PutString(pbIndex, osTransactionReference, Value, 40)
		End Set
	End Property
	Public Property TransactionType() As Short
		Get
			TransactionType = GetInt16(pbIndex, osTransactionType)

		End Get
		Set(ByVal Value As Short)
			PutInt16(pbIndex, osTransactionType, Value)

		End Set
	End Property
	''' <summary>
	''' Describes only the code passed in; any value outside 0 to 3 returns String.Empty.
	''' </summary>
	Public ReadOnly Property TransactionTypeDescription(ByVal TransactionType As Short) As String
		Get
			Select Case TransactionType
				Case 0
					TransactionTypeDescription = "Maintenance item"
				Case 1
					TransactionTypeDescription = "Journal"
				Case 2
					TransactionTypeDescription = "Ticket"
				Case 3
					TransactionTypeDescription = "Other"
				Case Else
					TransactionTypeDescription = String.Empty
			End Select

		End Get
	End Property
	''' <summary>
	''' Takes 21 bytes from offset 4, so it ends at 25, where TransactionReference begins.
	''' </summary>
	Public Property UserID() As String
		Get
			UserID = GetString(pbIndex, osUserID, 20 + 1)
		End Get
		Set(ByVal Value As String)
			PutString(pbIndex, osUserID, Value, 20 + 1)
		End Set
	End Property
	''' <summary>
	''' Takes 161 bytes and is the last field in every layout.
	''' </summary>
	Public Property WindowName() As String
		Get
			WindowName = GetString(pbIndex, osWindowName, 160 + 1)

		End Get
		Set(ByVal Value As String)
			PutString(pbIndex, osWindowName, Value, 160 + 1)

		End Set
	End Property
	''' <summary>
	''' Fills every offset field from ptVersion, so it must run after ptVersion is set. Thresholds
	''' are tested from the highest down, so a version of 14 or more never reaches the 13 or 9
	''' branches.
	''' </summary>
	Protected Sub SetVersionData()

		If ptVersion >= 14 Then
			osTimeStamp = 0
			osUserID = 4
			osTransactionReference = 25
			osTransactionID = 65
			osActionCode = 96
			osTransactionType = 98
			osNRecord = 100
			osTicketType = 104
			osAmount = 106
			' The only change at version 19 is a wider gap between Amount and WindowName: 126 -
			' 106 = 20 bytes instead of 118 - 106 = 12.
			If ptVersion >= 19 Then
				osWindowName = 126
			Else
				osWindowName = 118
			End If
		ElseIf ptVersion >= 13 Then
			osTimeStamp = 0
			osUserID = 4
			osTransactionReference = 25
			osTransactionID = 65
			osActionCode = 86
			osTransactionType = 88
			osNRecord = 90
			osTicketType = 94
			osAmount = 96
			osWindowName = 108
		ElseIf ptVersion >= 9 Then
			osTimeStamp = 0
			osUserID = 4
			osTransactionReference = 25
			osTransactionID = 65
			osActionCode = 86
			osTransactionType = 88
			osNRecord = 90
			osTicketType = 94
			osAmount = 96
			osWindowName = 104
		Else
			' Below 9, Amount sits at 98 and WindowName starts 8 bytes later at 106.
			osTimeStamp = 0
			osUserID = 4
			osTransactionReference = 25
			osTransactionID = 65
			osActionCode = 86
			osTransactionType = 88
			osNRecord = -1
			osTicketType = -1
			osAmount = 98
			osWindowName = 106
		End If

	End Sub
End Class
End Namespace
