Option Explicit On

Imports System.Runtime.InteropServices

Namespace AvaTax_for_Peachtree
''' <summary>
''' The three GUIDs are the COM class, interface and event IDs. Changing any of them breaks existing
''' COM registrations and any client bound to them.
''' </summary>
<ComClass("fc8bcd8f-6413-45fd-a4ac-016cb4c1de61", "08d8a3a7-7387-482a-85b7-8814b46585df", "c447a9ab-72da-46d6-b9fe-974c56db7758")> _
Public Class Btrieve

    'Exceptions added to this class to support COM clients.
    Protected pbIndex As Int16 = 0
    Protected btrversion As BTR_VERSION
    ''' <summary>
    ''' The position block must be exactly 128 bytes; status 23 reports any other length. This
    ''' zero-filled block is used for calls that do not act on one file.
    ''' </summary>
    Protected nullPB(0 To 127) As Byte 'Null Position Block.
    ''' <summary>
    ''' This is a zero-filled 255-byte key buffer, used for calls where the key is unused.
    ''' </summary>
    Protected nullKey(0 To 254) As Byte 'Null Key Buffer.

    ''' <summary>
    ''' A slot is reserved at construction. btOpen may replace it if it is negative or already holds
    ''' an open file.
    ''' </summary>
    Public Sub New()
        pbIndex = GetPositionBlock()
    End Sub

    Public Function btAbortTransaction() As Int16
        ' 2	Stops a transaction by rolling back the physical changes made to the file.

        btAbortTransaction = 0
        Try
            ' Abort passes the zero-filled position block, so it acts on the transaction as a
            ' whole rather than on this instance's file.
            btAbortTransaction = BTRCALL(21, nullPB, IntPtr.Zero, 0, nullKey, 0, 0)
        Catch ex As Exception
            ' Every operation follows the same rule: -1 means an exception was raised around the
            ' call and logged, and any other value is the status returned by BTRCALL.
            SaveError("btAbortTransaction", Err.Number, Err.Description)
            btAbortTransaction = -1
        End Try
    End Function

    Public Function btBeginTransaction(Exclusive As Boolean, Optional ConcurrencyControlBias As Int16 = 0) As Int16
        '   Opcode:                    19
        '   Data Length:               0
        '   Data Buffer:               Unused
        '   Position Block:            The contents of the Position Block field is undefined upon
        '                              completion of this operation.
        '   Key Buffer:                Unused
        '   Key Length:                0
        '   Key Number:                Unused

        Dim btrOperation As Int16 = 19
        Dim btrstatus1 As Int16 = 0
        ' The opcode is 19 plus the concurrency bias, plus 1000 when the transaction is not
        ' exclusive. For example, a non-exclusive begin with bias 0 sends 1019.
        btrOperation += ConcurrencyControlBias
        If Not Exclusive Then btrOperation += 1000
        Try
            ' Unlike abort and end, begin passes this slot's position block. The Btrieve notes
            ' above say its contents are undefined afterwards.
            btrstatus1 = BTRCALL(btrOperation, ThreadArray(pbIndex).PB, IntPtr.Zero, 0, nullKey, 0, 0)
        Catch ex As Exception
            SaveError("btBeginTransaction", Err.Number, Err.Description)
            btrstatus1 = -1
        End Try
        btBeginTransaction = btrstatus1
    End Function

    Public Function btClose() As Int16
        btClose = 0
        Try
            ' IsOpen is cleared whenever the call returns without an exception, even if the
            ' returned status is non-zero.
            btClose = BTRCALL(1, ThreadArray(pbIndex).PB, IntPtr.Zero, 0, nullKey, 0, 0)
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ThreadArray(pbIndex).IsOpen = False

        Catch ex As Exception
            SaveError("btClose", Err.Number, Err.Description)
            btClose = -1
        End Try
        ' This collection runs whether or not the close succeeded. A failure here is raised to the
        ' COM client as an error rather than returned as a status.
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            Err.Raise(-2147221503, "Btrieve.btClose", "GC.Collect failed." & vbCrLf & ex.Message)
        End Try
    End Function

    Public Function btDelete() As Int16
        btDelete = 0
        Try
            btDelete = BTRCALL(4, ThreadArray(pbIndex).PB, ThreadArray(pbIndex).DataBuffer, 0, nullKey, 0, 0)
        Catch ex As Exception
            SaveError("btDelete", Err.Number, Err.Description)
            btDelete = -1
        End Try
    End Function

    Public Function btEndTransaction() As Int16
        btEndTransaction = 0
        Try
            Dim pb = ThreadArray(pbIndex)
            ' End passes the zero-filled position block, so it commits the transaction as a whole
            ' rather than acting on this instance's file.
            btEndTransaction = BTRCALL(20, nullPB, IntPtr.Zero, 0, nullKey, 0, 0)
        Catch ex As Exception
            SaveError("btEndTransaction", Err.Number, Err.Description)
            btEndTransaction = -1
        End Try
    End Function

    Public Function btFindPercentage(KeyNumber As Int16, ByRef Percentage As Double) As Int16
        'KeyNumber	Indicates the key path to use for determining the percentage value. 
        'Data Buffer	The buffer where Btrieve returns the percentage value.  Btrieve returns the 
        '              percentage as a 32-bit unsigned integer, expressed as tenths of a percentage.  
        '              For example, if the retrieved percentage value is 32 percent, the value returned 
        '              is 320.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Set the Data Length parameter to the length of the integer.  The length of an 
        '              integer is four bytes (32 bits).
        'Key Buffer	The key value at or nearest Percentage of the Key Buffer.  Note that fixed-length 
        '              Key Buffers of 255 bytes are the only Key Buffers that support numeric compare in 
        '              the same manner as GetGreaterThanOrEqual.
        'Key Length	The length of the Key Buffer for a string key is given as the number of characters
        '              desired for the comparison. Specify a length no greater than the defined length of 
        '              the key segment.  Specifying '0' uses the length of the Key Buffer.  In all other 
        '              cases, the length of the Key Buffer must equal the length of the key segment.

        Try
            Dim DataBufferLength As Int32 = 33000
            With ThreadArray(pbIndex)
                ' A local length is passed, so the slot's DataBufferLength is left unchanged by
                ' this call.
                Status = BTRCALL(45, .PB, .DataBuffer, DataBufferLength, .KeyBuffer, 255, KeyNumber)
                ' On any non-zero status, Percentage is set to 0, so the caller must check the
                ' return value before trusting it.
                If Status = 0 Then
                    Percentage = Marshal.ReadInt16(.DataBuffer, 0) / 100
                Else
                    Percentage = 0
                End If
            End With
        Catch ex As Exception
            SaveError("btFindPercentage", Err.Number, Err.Description)
            Status = -1
        End Try

        btFindPercentage = Status

    End Function

    Public Function btGetByPercentage(KeyNumber As Int16, Percentage As Double, Optional LockBias As Int16 = 0) As Int16
        ' The lock bias is added to the opcode. For example, GetEqual (5) with bias 100 sends 105.
        Dim GetByPercentage As Int16 = 44 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                ' The percentage is written as a 16-bit integer at offset 0, scaled by 100. For
                ' example, 32.5 becomes 3250. Values above 327.67 overflow Int16, and the catch
                ' then returns -1.
                Marshal.WriteInt16(.DataBuffer, 0, CShort(Percentage * 100))
                Status = BTRCALL(GetByPercentage, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetByPercentage", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetByPercentage = Status

    End Function

    Public Function btGetDirect(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for resolving the record position.
        'Data Buffer	The buffer where Btrieve returns the requested record.  If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.

        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 23 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                ' The record position to read is taken from the first four bytes of the data
                ' buffer, which the Position property writes. The key buffer is not used.
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetDirect", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetDirect = Status

    End Function

    Public Function btGetEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the record.
        'Data Buffer	The buffer where Btrieve returns the requested record. If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.

        '              Boolean Key Buffers: GetEqual operations on Boolean indexes expect the Key Buffer 
        '              to contain the value to search for instead of the ASCII character '1' or '0'. If you 
        '              are searching for a 'True Boolean' index, set the key buffer to 1; if you are 
        '              searching for a 'False Boolean' index, set the key buffer to 0.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 5 + LockBias
        Try
            With ThreadArray(pbIndex)
                ' Reads reset the length to 33000 before each call because the length actually
                ' read comes back in DataBufferLength. RecordLengthRead reports that returned
                ' length.
                .DataBufferLength = 33000
                ' Key Length is always passed as 255, so whatever the caller set in
                ' KeyBufferLength is ignored by GetEqual.
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, 255, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetEqual", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetEqual = Status

    End Function

    Public Function btGetFirst(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the first record.
        'Data Buffer	The buffer where Btrieve returns the requested record.  If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 12 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetFirst", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetFirst = Status

    End Function

    Public Function btGetGreater(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the record.
        'Data Buffer	The buffer where Btrieve returns the requested record.  If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 8 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetGreater", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetGreater = Status

    End Function

    Public Function btGetGreaterThanOrEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 9 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetGreaterThanOrEqual", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetGreaterThanOrEqual = Status

    End Function

    Public Function btGetLast(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the last record.
        'Data Buffer	The buffer where Btrieve returns the requested record. If the record length is greater 
        '              than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 13 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetLast", Err.Number, Err.Description)
            Status = -1
        End Try
        btGetLast = Status

    End Function

    Public Function btGetLess(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the record.
        'Data Buffer	The buffer where Btrieve returns the requested record. If the record length is greater 
        '              than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 10 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetLess", Err.Number, Err.Description)
            Status = -1
        End Try
        btGetLess = Status

    End Function

    Public Function btGetLessThanOrEqual(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the record.
        'Data Buffer	The buffer where Btrieve returns the requested record. If the record length is greater 
        '              than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.

        Dim btrOperation As Int16 = 11 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetLessThanOrEqual", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetLessThanOrEqual = Status

    End Function

    Public Function btGetNext(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the next record.
        'Data Buffer	The buffer where Btrieve returns the requested record.  If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.
        'Btrieve returns an error if you do not establish position on the specified key path before performing 
        'a GetNext operation.

        Dim btrOperation As Int16 = 6 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetNext", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetNext = Status

    End Function

    Public Function btGetPosition(KeyNumber As Int16) As Int16
        'KeyNumber	Indicates the key path use for the record position. When Btrieve returns the record 
        '              position, key path positioning is also returned. A later operation can be used to re-
        '              establish key path position on the record.
        'Data Buffer The buffer where Btrieve returns the physical position of the record (a 4-byte unsigned 
        '            integer).
        'Position Block Btrieve uses this as a workspace buffer.
        'Data Length	Set the Data Length parameter to the length of the integer.  The length of an integer is 
        '            four bytes (32 bits).
        'Key Buffer	Unused
        'Key Length	Unused

        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                ' The 4-byte physical position comes back at the start of the data buffer, where
                ' the Position property reads it.
                Status = BTRCALL(22, .PB, .DataBuffer, .DataBufferLength, nullPB, 0, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetPosition", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetPosition = Status

    End Function

    Public Function btGetPrevious(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'KeyNumber	Indicates the key path to use for locating the previous record.
        'Data Buffer	The buffer where Btrieve returns the requested record.  If the record length is 
        '              greater than the data buffer length specified, the record is truncated and Status 
        '              22 is returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        '              Note: For numeric searches, you must use a match length of 2-, 4-, or 8-byte 
        '              integers (depending on the key type) so that Btrieve can properly compare the keys. 
        '              Set the Key Length accordingly and use the 2-, 4-, or 8-byte fields to store the 
        '              values to compare and retrieve.
        'Btrieve retrieves the first record if you do not establish position on the specified key path before 
        'performing a GetPrevious operation.

        Dim btrOperation As Int16 = 7 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetPrevious", Err.Number, Err.Description)
            Status = -1
        End Try

        btGetPrevious = Status

    End Function

    Public Function btInsert(KeyNumber As Int16) As Int16
        'Data Buffer	  	The buffer containing the record to be inserted.
        'Position Block	    Btrieve uses this as a workspace buffer.
        'Data Length	    Before the call, this parameter contains the length of the record to be inserted. 
        '                    After the call, this parameter contains the length of the record inserted.
        'Key Buffer	        If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '                    Buffer must point to a field that represents the positional contents of the Enhanced 
        '                    key.
        'Key Length	        If you are doing a numeric search, set the Key Length to the length of the Key 
        '                    Buffer (2,4, or 8). Otherwise, the Key Length is ignored.
        'Key Number	        The key path on which to position prior to inserting the record.
        'Using the Unused Key 24 flag (255), you can insert a data-only record in a variable-length file without 
        'store in all key paths.

        Try
            With ThreadArray(pbIndex)
                ' The data length passed is the cached RecordLength, so an insert always writes
                ' exactly that many bytes from the data buffer. A local copy is used so the cached
                ' RecordLength is not changed by the call.
                Dim DataBufferLength As Int32 = .RecordLength
                .KeyBufferLength = 255
                Status = BTRCALL(2, .PB, .DataBuffer, DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetInsert", Err.Number, Err.Description)
            Status = -1
        End Try

        btInsert = Status

    End Function

    Public Function btOpen(Filename As String, Optional OpenMode As Int16 = 0) As Int16
        'Data Buffer		Contains the file name of the Btrieve file.
        'Position Block		Btrieve uses this as a workspace buffer.
        'Key Buffer		Unused
        'Key Length		Unused
        'Key Number		Set to indicate the type of open to perform.
        Const btrOperation As Int16 = 0
        Dim btrstatus1 As Int16 = 0
        Dim Owner As String
        ' Forward slashes become backslashes and surrounding spaces are trimmed before the name is
        ' used for the owner lookup and the open.
        Dim Filename1 = Filename.Replace("/", "\").Trim
        ' ErrorPosition is a breadcrumb. The catch handler puts it in the error source so a
        ' failure can be traced to the step that was running.
        Dim ErrorPosition As Integer = 0
        Try
            ErrorPosition = 0
            GC.Collect()
            GC.WaitForPendingFinalizers() ' added for new Assembly version activation

            ' Open mode:
            ' -4 Allows read only access to a transaction-durable file in a transaction, regardless of explicit or
            '    implicit locking. This open mode overrides the file attributes and does not allow any locking.
            ' -3  This is the normal open mode used while in a transaction. This open mode cancels all default and
            '     implied locks that may exist for a file and allows explicit control of locking. 
            ' -2 Allows read only access to a file, regardless of the file's attributes. This mode does not support
            '    auto locking.
            ' -1 Allows accelerated access to a file in single-user mode. Auto locking will not be performed on this
            '    file. If a file is opened with the accelerated mode, it must be used the same way throughout the 
            '    operating system session. When a file is loaded in accelerated mode, the file must be used in
            '    accelerated mode until the application issues a Reset or Stop (with Unload) operation. 
            '    The accelerated open mode uses the global memory operand of the BTRCALL; therefore, it cannot be used with
            '    multiple file operations.
            ' 0 Indicates that the file is to be opened using a single logical record buffer. This buffer cannot be used
            '   by any other record management calls in the application thread and, when locked, locks out all other tasks
            '   in the user's work unit. When this open mode is used, Btrieve controls the size of the logical block read
            '   from a file. 
            ' 1 Allows read-only access to the Btrieve file. This mode takes the default locking bias (optimistic single-
            '   record or page locking). When this Open mode is used, Btrieve controls the size of the logical block read from
            '   a file. 
            ' 2 Indicates a virtual open mode. A file opened in virtual mode resides in memory but is not written to disk 
            '   unless the application issues a Cache Flush (opcode 49) call. This type of open is valid only on files
            '   created in virtual mode or loaded with Open mode = 3, and causes compression, table lockout (with the suffix
            '   /!), and data acceleration (/*) to be ignored by Btrieve. A virtually opened file earlier than v4.00 must be
            '   reloaded before it can be opened in virtual mode. A virtually opened file will not be loadable until the flush
            '   to disk begins. If an insert operation (opcode 2) is requested and Btrieve is not able to load the modified pages
            '   to the available cache buffers (Btrieve error 43), Btrieve writes the modified pages to disk to release the 
            '   cache buffers used by the file and places the file insert into wait status. If Btrieve is unable to write cache
            '   buffers because of an I/O error, Btrieve error 95 is returned. Errors 43 and 95 are accompanied by the 30
            '   (cache error) status code.

            ' mode, which is restricted to local files and is not usable in client/server environments. When the file is
            ' closed, the system automatically restores the original Btrieve physical file to its last state of committed
            ' transactions and releases any active transactions.
            ' 3 indicates that Btrieve will support transactions on a file. Also, Btrieve users can impose exclusive transaction 

            ErrorPosition = 1
            'Find if there is an available Position Block
            If pbIndex < 0 Then
                ErrorPosition = 1001
                pbIndex = GetPositionBlock()
            End If

            ErrorPosition = 1002
            ' If the current slot already holds an open file, a fresh slot is taken so that file
            ' keeps its position block. From here on this instance refers only to the new slot.
            If ThreadArray(pbIndex).IsOpen = True Then
                ErrorPosition = 1003
                pbIndex = GetPositionBlock()
            End If

            ErrorPosition = 2
            ' A negative index means no slot was obtained, and that negative value is returned to
            ' the caller as the status.
            If pbIndex < 0 Then
                btOpen = pbIndex
                Exit Function
            End If

            ErrorPosition = 3
            'Btrieve opens the Owner.ddf from C: regardless
            'of where it is stored on the file system.
            'GetOwner both calls PVX.GetDatabasePath(Filename) and
            'strips out everything in front of Company.xxx and
            'constructs the path to find Owner.DDF on c: drive.
            Owner = GetOwner(Filename1)
            ErrorPosition = 4
            ' "Failed" is the marker for an owner lookup failure. The Err.Raise here is caught by
            ' the handler at the end of this Try, which re-raises it with the current
            ' ErrorPosition in the source text.
            If Owner = "Failed" Then
                Owner = ""
                Err.Raise(-2147221503, "btOpen error", "Problem calling GetOwner(" & Filename1 & ")" & vbCrLf & Err.Description)
            End If

            ' The open mode travels to the open call as its Key Number. btStatus later sets
            ' RecKeyNum to -1, so the mode is not kept after open returns.
            RecKeyNum = OpenMode
            ErrorPosition = 5
            Dim i As Integer
            Dim FirstWrite As Boolean = False
            ' This probes that the slot's data buffer is writable before anything is copied into
            ' it. On each failure the slot is inactivated and replaced. After the tenth failure
            ' the loop stops, and the error below is raised.
            For Retries As Int16 = 1 To 10
                Try
                    Marshal.WriteByte(ThreadArray(pbIndex).DataBuffer, 0, 0)
                    FirstWrite = True
                    Exit For
                Catch ex As Exception
                    If Retries = 10 Then Exit For
                    ThreadArray(pbIndex).Inactivate()
                    pbIndex = GetPositionBlock()
                    GC.Collect()
                    GC.WaitForPendingFinalizers() ' added for new Assembly version ac
                End Try
            Next
            If Not FirstWrite Then
                Err.Raise(-2147221503, "Btrieve.btOpen", "DataBuffer(" & pbIndex & ") not writeable")
            End If
            With ThreadArray(pbIndex)
                ' The owner name goes into the data buffer as one byte per character, using the
                ' ANSI code from Asc. A failure to write any single character is ignored and the
                ' loop moves on.
                Dim Length As Integer = Len(Owner)
                If Length > 0 Then
                    ErrorPosition = 6
                    For i = 1 To Length
                        Try
                            Marshal.WriteByte(.DataBuffer, i - 1, CByte(Asc(Mid(Owner, i, 1))))
                        Catch ex As Exception
                        End Try

                    Next
                End If
                ' Nothing converts to a zero byte here, which terminates the owner string. For
                ' example, a 6-character owner fills bytes 0-5, and byte 6 is the terminator.
                Marshal.WriteByte(.DataBuffer, Length, Nothing) ' Close the Owner string with a nullByte.
                ErrorPosition = 7
                .DataBufferLength = 9
                .KeyBufferLength = 255
                Length = Len(Filename1)
                ErrorPosition = 8
                ' The file name is copied into both the key buffer and the slot's Filename array.
                ' Every byte from the name's end through index 254 is then zeroed, so the name is
                ' always null-terminated within 255 bytes.
                For i = 0 To Length - 1
                    .KeyBuffer(i) = Asc(Mid(Filename1, i + 1, 1))
                    .Filename(i) = .KeyBuffer(i)
                Next
                ErrorPosition = 9
                For i = Length To 254
                    .KeyBuffer(i) = 0
                    .Filename(i) = 0
                Next

                ErrorPosition = 10
                ' The open is tried up to 10 times, sleeping 100 ms after each failure, so a file
                ' that never opens costs about one second. The last status is what gets returned.
                For i = 1 To 10
                    btrstatus1 = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, RecKeyNum)
                    If btrstatus1 = 0 Then Exit For
                    System.Threading.Thread.Sleep(100)
                Next
            End With
            ErrorPosition = 11
            ' IsOpen and the stored version are set only on status 0. Any other status is returned
            ' at once, without reading the header.
            If btrstatus1 = 0 Then
                ErrorPosition = 12
                ThreadArray(pbIndex).IsOpen = True

                ErrorPosition = 13
                StorePeachtreeVersion(PeachtreeVersion(Filename1))
            Else
                ' This means btOpen did not work, get out of here.
                btOpen = btrstatus1
                Exit Function
            End If

            ErrorPosition = 14
        Catch ex As Exception
            Err.Raise(-2147221503, "Btrieve.btOpen system error " & ErrorPosition, "pbIndex = " & pbIndex & vbCrLf & ex.Message)
            SaveError("btOpen error", Err.Number, Err.Description)
            btrstatus1 = -1
            btOpen = btrstatus1
            Exit Function
        End Try


        ' The following caches 22 bytes of file metadata from all opened Btrieve files.
        Try
            ' The file header is cached in the position block's slot right after open, using fixed
            ' offsets in the status block. Record length is an unsigned 16-bit value at 0, page
            ' size at 2, index count at 4, file version at 5, record count (32-bit) at 6, flags at
            ' 10, and unused duplicate pointers at 12.
            btrstatus1 = btStatus()
            If btrstatus1 = 0 Then
                ThreadArray(pbIndex).RecordLength = GetUInt16(pbIndex, 0)
                ThreadArray(pbIndex).PageSize = GetInt16(pbIndex, 2)
                ThreadArray(pbIndex).NumberOfIndices = GetByte(pbIndex, 4)
                ThreadArray(pbIndex).FileVersionNumber = GetByte(pbIndex, 5)
                ThreadArray(pbIndex).NumberOfRecords = GetInt32(pbIndex, 6)
                ThreadArray(pbIndex).FileFlags = GetInt16(pbIndex, 10)
                ThreadArray(pbIndex).NumberOfUnusedDuplicatePointers = GetByte(pbIndex, 12)

                ' With zero indices this creates an empty array (0 To -1), and the loop below does
                ' not run.
                ReDim ThreadArray(pbIndex).Key(0 To ThreadArray(pbIndex).NumberOfIndices - 1)
                ' Each key spec is 16 bytes, starting at offset 16. For key 2 the base is 16 +
                ' 2*16 = 48, so position is at 48, length at 50, flags at 52, unique values at 54,
                ' extended type at 58 and key number at 62.
                For i As Integer = 0 To ThreadArray(pbIndex).NumberOfIndices - 1
                    ThreadArray(pbIndex).Key(i).Position = GetInt16(pbIndex, 16 + (i * 16))
                    ThreadArray(pbIndex).Key(i).Length = GetInt16(pbIndex, 18 + (i * 16))
                    ThreadArray(pbIndex).Key(i).Flags = GetInt16(pbIndex, 20 + (i * 16))
                    ThreadArray(pbIndex).Key(i).UniqueValues = GetInt32(pbIndex, 22 + (i * 16))
                    ThreadArray(pbIndex).Key(i).ExtendedDataType = GetByte(pbIndex, 26 + (i * 16))
                    ThreadArray(pbIndex).Key(i).KeyNumber = GetByte(pbIndex, 30 + (i * 16))
                Next
            End If
            ' Stepping to the first physical record leaves the file positioned there, with that
            ' record in the data buffer. On success, RecordLength is replaced by the length this
            ' read actually returned. For variable-length records, that means RecordLength becomes
            ' the first record's length, not the header's fixed length. If the file is empty or
            ' the step fails, the header value read above is kept.
            Dim btrstatus As Int16 = btStepFirst()
            If btrstatus = 0 Then
                ThreadArray(pbIndex).RecordLength = CUShort(ThreadArray(pbIndex).DataBufferLength)
            End If
        Catch ex As Exception
            Err.Raise(-2147221503, "Btrieve.btOpen:btStatus error", ex.Message)
            btrstatus1 = -1
        End Try

        Try
            ' This overwrites the slot's stored version with the PTVersion property, which reads
            ' it back from the same slot.
            StorePeachtreeVersion(PTVersion)
        Catch ex As Exception
            Err.Raise(-2147221503, "Btrieve.btOpen", "StorePeachtreeVersion(" & PTVersion & ") failed." & vbCrLf & ex.Message)
        End Try

        btOpen = btrstatus1
    End Function

    Public Function btReset() As Int16
        'Data Buffer	      Unused
        'Position Block	      Btrieve uses this as a workspace buffer.
        '...Reset releases all resources allocated to a user, including data and index buffers, file descriptors and 
        'position blocks, memory-mapped files, currency and record locks, and open files.

        Dim btrstatus1 As Int16 = 0
        Dim btrOperation As Int16 = 28

        btReset = 0
        Try
            ' Reset passes no position block of this instance. IsOpen flags and cached headers in
            ' the slots are left unchanged.
            btrstatus1 = BTRCALL(btrOperation, nullPB, IntPtr.Zero, 0, nullKey, 0, 0)
            btReset = btrstatus1

        Catch ex As Exception
            SaveError("btReset", Err.Number, Err.Description)
            btReset = -1
        End Try

    End Function

    Public Function btStatus() As Int16
        'This operation returns information about the file, such as the record length, number of records, page 
        'size, number of indices, and file flags.  The File Status call always returns a fixed length block of 22 
        'bytes, which contains all of the file's header information.  A subsequent Btrieve GetPosition call would 
        'be performed to get the file's physical record count.
        'Btrieve returns an error if the specified key path is invalid (less than 0 or more than 23) or if the file is 
        'not open.
        'Data Buffer	contains information about the file. The length of the data buffer tells Btrieve how 
        '              many bytes of file information may be returned. If the file buffer entered is fewer 
        '              than 22 bytes, an error is returned. Using a buffer 22 bytes or longer allows Btrieve 
        '              to return information without error.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	The length of the Data Buffer is 22 bytes.
        'Key Buffer	Unused
        'Key Length	Unused
        'Key Number	Key path of interest

        Const btrOperation As Int16 = 15
        ' Key number -1 is sent with the status call. This also replaces the open mode left in
        ' RecKeyNum by btOpen.
        RecKeyNum = -1

        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                .KeyBufferLength = 255
                ' The 33000-byte length covers the 22-byte header plus the key specs read in
                ' btOpen.
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, .KeyBuffer, .KeyBufferLength, RecKeyNum)

                ' A non-zero status is logged, with text for 3 and 22 and "Unknown error" for
                ' anything else. The status is still returned to the caller.
                If Status <> 0 Then
                    Dim sStatus As String
                    If Status = 3 Then
                        sStatus = "The file is not open"
                    ElseIf Status = 22 Then
                        sStatus = "The data buffer parameter is too short"
                    Else
                        sStatus = "Unknown error"
                    End If
                    SaveError("btStatus", Status, sStatus)
                End If
            End With
        Catch ex As Exception
            SaveError("btStatus", Err.Number, Err.Description)
            Status = -1
        End Try

        btStatus = Status

    End Function

    Public Function btStepFirst(Optional LockBias As Int16 = 0) As Int16
        'Data Buffer	A buffer to receive the record returned by Btrieve.  If the record length is greater 
        '              than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	Unused
        'Key Length	Unused

        Dim btrOperation As Int16 = 33 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, 0)
            End With
        Catch ex As Exception
            SaveError("btStepFirst", Err.Number, Err.Description)
            Status = -1
        End Try

        btStepFirst = Status

    End Function

    Public Function btStepLast(Optional LockBias As Int16 = 0) As Int16
        'StepLast returns the last record in physical sequence.
        'Subsequent operations involving the Step Last operation are defined as follows:
        '...When the application issues a subsequent operation other than Step Next or Step Previous, it 
        'returns Status 8 and positioning does not change.
        '...When reading the last record in a Btrieve file (Status 9), subsequent Step Next operations return 
        'Status 9.
        ' Input:    ThreadArray(PBIndex).DataBuffer - A buffer to receive the record returned by Btrieve.  If the record 
        '              length is greater than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Positon Block: Btrieve uses this as a workspace buffer.
        'Output:   ThreadArray(PBIndex).DataBufferLengthRead - returns the actual length of the record returned by Btrieve.
        '          ThreadArray(PBIndex).Status

        Dim btrOperation As Int16 = 34 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, 0)
            End With
        Catch ex As Exception
            SaveError("btStepLast", Err.Number, Err.Description)
            Status = -1
        End Try

        btStepLast = Status

    End Function

    Public Function btStepNext(Optional LockBias As Int16 = 0) As Int16
        'Description:
        'StepNext performs the next-record operation within a file given a physical ordering; for example, a file 
        'created or loaded with the Creation Control Byte 5 or CTCN attribute does not return the records in 
        'sequence based on a key path. This operation is valid only on key-only files and variable-length records; 
        'it is not valid for data-only files.
        'Subsequent operations involving the Step Next operation are defined as follows:
        '...When the application issues a subsequent operation other than Step Next or Step Previous, it 
        '   returns Status 8 and positioning does not change.
        '...When reading the last record in a Btrieve file (Status 9), subsequent Step Next operations return 
        '   Status 9.
        '...When reading past the end of a transaction-durable file, Step Next operations return Status 9.
        'Input:
        'Data Buffer				A buffer to receive the record returned by Btrieve.  If the record length is greater 
        '                              than the data buffer length specified, the record is truncated and Status 22 is 
        '                              returned.
        'Position Block	        Btrieve uses this as a workspace buffer.
        'Data Length	            Before the call, set the Data Length parameter to the length of the Data Buffer.
        '                          After the call, the Data Length returns the number of characters in the record 
        '                          returned.
        'Key Buffer	            Unused
        'Key Length	            Unused

        Dim btrOperation As Int16 = 24 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, 0)
            End With
        Catch ex As Exception
            SaveError("btStepNext", Err.Number, Err.Description)
            Status = -1
        End Try

        btStepNext = Status

    End Function

    Public Function btStepPrevious(Optional LockBias As Int16 = 0) As Int16
        'Data Buffer	A buffer to receive the record returned by Btrieve.  If the record length is greater 
        '              than the data buffer length specified, the record is truncated and Status 22 is 
        '              returned.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, set the Data Length parameter to the length of the Data Buffer.
        '              After the call, the Data Length returns the number of characters in the record 
        '              returned.
        'Key Buffer	Unused
        'Key Length	Unused
        'StepPrevious performs the previous-record operation within a file given a physical ordering; for example, a 
        'file created or loaded with the Creation Control Byte 5 or CTCN attribute does not return the records in 
        'sequence based on a key path.  This operation is valid only on key-only files and variable-length records; it is 
        'not valid for data-only files.

        Dim btrOperation As Int16 = 35 + LockBias
        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                Status = BTRCALL(btrOperation, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, 0)
            End With
        Catch ex As Exception
            SaveError("btStepPrevious", Err.Number, Err.Description)
            Status = -1
        End Try

        btStepPrevious = Status

    End Function

    Public Function btStop() As Int16
        'Data Buffer	      Unused
        'Position Block	      This buffer is overwritten during the call.
        '...Stop closes all open data files, index files, and extension files.
        btStop = 0
        Try
            ' Stop leaves the IsOpen flags and cached headers in the slots unchanged, the same as
            ' Reset.
            btStop = BTRCALL(25, nullPB, IntPtr.Zero, 0, nullPB, 0, 0)
        Catch ex As Exception
            SaveError("btStop", Err.Number, Err.Description)
            btStop = -1
        End Try

    End Function

    Public Function btUnlock(KeyNumber As Int16) As Int16
        'KeyNumber	Indicates the key path to use for locating the record.
        'Data Buffer	Unused
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Unused
        'Key Buffer	Unused
        'Key Length	Unused
        'The Unlock operation releases all record locks held by the current transaction for the specified data file.
        'Depending on the Unlock mode of the file, all multiple record or currency locks held by the task for the 
        'specified file may be released. By default, unlock operations release all record locks for the specified file 
        'even if the lock was not established by the transaction.
        'All locks held by non-transaction-durable files are released by this operation, even if an EndTransaction 
        'operation is used to terminate the transaction. The physical Unlock operation releases all currently held 
        'locks.

        Try
            With ThreadArray(pbIndex)
                .DataBufferLength = 33000
                ' The key number chosen by the caller is sent with the unlock, and no key buffer
                ' is used.
                Status = BTRCALL(27, .PB, .DataBuffer, .DataBufferLength, nullKey, 0, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btUnlock", Err.Number, Err.Description)
            Status = -1
        End Try

        btUnlock = Status

    End Function

    Public Function btUpdate(KeyNumber As Int16, Optional LockBias As Int16 = 0) As Int16
        'Data Buffer	The buffer containing the new record contents.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Before the call, this parameter contains the length of the record to be updated.  After 
        '              the call, this parameter contains the length of the record updated.
        'Key Buffer	If an Enhanced key type is specified as the key of reference, the pointer to the Key 
        '              Buffer must point to a field that represents the positional contents of the 
        '              Enhanced key.
        'Key Length	If you are doing a numeric search, set the Key Length to the length of the Key 
        '              Buffer (2, 4, or 8). Otherwise, the Key Length is ignored.
        'Key Number	Indicates the key path to use for positioning purposes after the update operation 
        '              completes.
        'Since future operations (for example, GetNext or GetPrevious) use the specified key path for positioning, the 
        'application should pass the most frequently used key path to Btrieve in the Key Number parameter. If the 
        'application issues a Delete or Update request immediately after the operation completes, set Key Number 
        'to -1.
        'Because an update operation must read the record to be updated before modifying the record, the previous 
        'read operation can often be used (instead of issuing a GetDirect call using a record's Btrieve position) to 
        'prevent multiple accesses of the record.  The fil's position is unchanged after the operation if a record lock 
        'is not obtained.  To obtain this record lock, the application can specify a lock bias of 100 or 200 in the 
        'Operation Code parameter to lock the record or file after the read or update operation.
        'Note: When you update a record, the following mutable keys are defined as follows:
        '...Mutable keys are allowed to change. So you may update the value.  If the value is changed in an 
        '   Update operation, the key value is deleted from the B-tree structure for that index and the new 
        '   key value is inserted into the index.
        ', Non-Modifiable keys do not allow their assigned value to be changed. If you attempt an Update 
        '   operation that would change the value of a non-modifiable key in a file, Btrieve returns an error.

        Dim btrOperation As Int16 = 3 + LockBias
        Try
            With ThreadArray(pbIndex)
                ' The update writes the length of the record last read (RecordLengthRead), which
                ' is the record being updated, so a variable-length record keeps its own length.
                Dim DataBufferLength As Int32 = .DataBufferLength
                .KeyBufferLength = 255

                Status = BTRCALL(btrOperation, .PB, .DataBuffer, DataBufferLength, .KeyBuffer, .KeyBufferLength, KeyNumber)
            End With
        Catch ex As Exception
            SaveError("btGetUpdate", Err.Number, Err.Description)
            Status = -1
        End Try

        btUpdate = Status

    End Function

    Public Function btVersion(Filename As String, ByRef version As BTR_VERSION) As Int16
        'This operation does not require an opening of the Btrieve file.  (The call is made using operation -1.)
        'Data Buffer	Set the Data Buffer to the name of the Btrieve file whose version information Btrieve 
        '              retrieves.
        'Position Block	Btrieve uses this as a workspace buffer.
        'Data Length	Set the Data Length parameter to the length of the Data Buffer.
        'Key Buffer	Unused
        'Key Length	Unused
        If Filename = String.Empty OrElse Filename.Length = 0 Then Return -1

        Dim versionLength As Integer = getSizeOfVersion(version)

        Dim Filenamebytes() As Byte
        Dim Filename1 = Filename.Replace("/", "\").Trim
        ' ReDim takes an upper bound, so the array has one more byte than the name. That extra
        ' byte holds the terminating zero.
        ReDim Filenamebytes(Filename1.Length)

        For i As Integer = 0 To Filename1.Length - 1
            Filenamebytes(i) = Asc((Mid$(Filename1, i + 1, 1)))
        Next
        Filenamebytes(Filename1.Length) = 0
        ' The length is a Byte, so a name longer than 255 characters raises an overflow here,
        ' outside the Try.
        Dim fileNameLength As Byte = Filename1.Length ' Approximately: the 0 is not in the string.

        Try
            ' Btrvers does not need a position block, so nullPB (128 bytes of 0) is passed.
            Dim prt As IntPtr = IntPtr.Zero
            ' The version structure is passed as the data buffer, with its marshalled size as the
            ' length. The name bytes go in the key buffer.
            Status = BTRCALL(26, nullPB, version, versionLength, Filenamebytes, fileNameLength, 0)
        Catch ex As Exception
            SaveError("btVersion", Err.Number, Err.Description)
            Status = -1
        End Try

        btVersion = Status
    End Function

#Region " BTR_Engine_Object "

    Protected Function getSizeOfVersion(Version As BTR_VERSION) As Integer
        ' This is the marshalled (unmanaged) size of the structure, which is what the call expects
        ' as the data length.
        Return Marshal.SizeOf(Of BTR_VERSION)(Version)
    End Function

    Public ReadOnly Property IsDemo() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This reads the version stored in the current slot, so it reflects the last successful open
    ''' on that slot.
    ''' </summary>
    Public ReadOnly Property PTVersion() As Double
        Get
            Return ThreadArray(pbIndex).PeachtreeVersion
        End Get
    End Property

    Public ReadOnly Property ProductVersion() As String
        Get
            Return Me.GetType.Assembly.GetName.Version.ToString
        End Get
    End Property

    Public Function btStatusText(StatusCode As Integer) As String
        ' Codes not listed here, including gaps such as 28 to 40, fall to the generic text in Case
        ' Else.
        Select Case StatusCode
            Case 0
                Return "Operation OK"
            Case 1
                Return "Op code was not recognized."
            Case 2
                Return "I/O Error:" & vbCrLf & "An error occurred during a disk read or write due to a damaged file," & vbCrLf & "hardware error, or system error.  As status 2 error can be the result" & vbCrLf & "of a poor network connection or improper network configuration." & vbCrLf & "Repeated status 2s on the same file indicate that the file is" & vbCrLf & "probably severely damaged and should be recreated or restored" & vbCrLf & "from a current backup."
            Case 3
                Return "FileNotOpened:" & vbCrLf & "The operation cannot execute because the file is not open.  A file must be" & vbCrLf & "opened before any other operation can be performed on it.  A status 3 also" & vbCrLf & "occurs when the Position Block was improperly overwritten."
            Case 4
                Return "Key Value Not Found:" & vbCrLf & "The value in the KeyBuffer was not found in the index specified by the Key" & vbCrLf & "Number on a search operation (GetEqual, GetGreater, GetGreaterThanOrEqual," & vbCrLf & "GetLessThan, GetLessThanOrEqual)."
            Case 5
                Return "Duplicate Key Value:" & vbCrLf & "An attempt was made to insert a record with a key field containing a duplicate" & vbCrLf & "key value to an index tht does not allow duplicate values.  Autoincrement keys" & vbCrLf & "must be initialized to zero or the autoincrement logic will not be applied and" & vbCrLf & "Btrieve will attempt to insert the Data Buffer key value into the index."
            Case 6
                Return "Invalid Key Number:" & vbCrLf & "The value stored in the Key Number parameter was not valid for the file being" & vbCrLf & "accessed.  The Key Number must be in the range of 0 to (n-1) where n is the" & vbCrLf & "number of key index paths including indexes."
            Case 7
                Return "Different Key Number:" & vbCrLf & "An indexed traversal operation (GetNext or GetPrevious) attempted to retrieve" & vbCrLf & "a record using a key path other than the key path on which positioning was" & vbCrLf & "established.  To switch key paths, use the GetPosition operation followed" & vbCrLf & "by a GetDirect operation specifying the new key path."
            Case 8
                Return "Invalid Positioning:" & vbCrLf & "An attempt was made to update or delete a record" & vbCrLf & "when positioning was not properly established."
            Case 9
                Return "End Of File:" & vbCrLf & "An attempt was made to read past the end or beginning of a file."
            Case 10
                Return "Modifiable Key Value Error:" & vbCrLf & "An update operation was attempted that would change a non-modifiable key."
            Case 11
                Return "Invalid File Name:" & vbCrLf & "An illegal file name was specified that the operating system did not accept." & vbCrLf & "Make sure the company path is valid."
            Case 12
                Return "File not found:" & vbCrLf & "The file name specified does not exist."
            Case 13
                Return "Extended File Error:" & vbCrLf & "Btrieve was unable to find the extension file for an" & vbCrLf & "extended file.  The name of an extension file is stored" & vbCrLf & "in the File Control Record.  If the extension file is" & vbCrLf & "moved or renamed, an Extended File Error will result."
            Case 14
                Return "Pre-Image Open Error:" & vbCrLf & "The pre-image file could not be created or opened for one of the following reasons:" & vbCrLf & "   o The disk was full." & vbCrLf & "   o The pre-image file was erased," & vbCrLf & "     renamed, or damaged." & vbCrLf & "   o The user did not have proper access" & vbCrLf & "     access rights to the pre-image file."
            Case 15
                Return "Pre-Image I/O Error:" & vbCrLf & "An I/O error occurred during the pre-imaging function." & vbCrLf & "This is caused by a full disk or a damaged pre-iamge file."
            Case 16
                Return "Expansion Error:" & vbCrLf & "An error occurred while writing the directory structure to disk prior to the" & vbCrLf & "creation of the expanded file partition.  Either Btrieve was not able to close" & vbCrLf & "the file, or a new page was added to the file and Btrieve was not able to" & vbCrLf & "hardware error"
            Case 17
                Return "Close Error:" & vbCrLf & "An error occurred while writing the directory table to disk before closing the" & vbCrLf & "file.  Check for a hardware failure."
            Case 18
                Return "Disk full:" & vbCrLf & "The disk was full and the file cannot be expanded as the result of an insert"
            Case 19
                Return "Unrecoverable error:" & vbCrLf & "Automatic data recovery could not be performed.  The file may be corrupted." & vbCrLf & "Replace the file with the most recent backup.  This error can also be caused" & vbCrLf & "by an application improperly manipulating the position block (in this case," & vbCrLf & "the file is usually NOT damaged."
            Case 20
                Return "Record Manager Inactive:" & vbCrLf & "The appication was not able to communicate with Btrieve because:" & vbCrLf & "   o The Btrieve engine was not loded, or" & vbCrLf & "   o Btrieve was not running on the server the application was attempting to access, or" & vbCrLf & "   o A network router was filtering Btrieve's SAPs and the requester did not recognize" & vbCrLf & "     the server as a Btrieve server."
            Case 21
                Return "Key Buffer Too Short:" & vbCrLf & "The Key Buffer parameter was not long enough to accommodate the key value for the" & vbCrLf & "index path requested."
            Case 22
                Return "Data Buffer Length:" & vbCrLf & "The Data Buffer parameter was not long enough to accomodate the fixed" & vbCrLf & "record length of the file.  Verify that the length of the data buffer is at least as" & vbCrLf & "long as the file's defined record length." & vbCrLf & vbCrLf & "Before a retrieval operation, the Data Buffer Length parameter must be set" & vbCrLf & "to a size as large or larger than the retireved record.  For variable-length" & vbCrLf & "records a status 22 indicates that the retrieved record was larger than the" & vbCrLf & "the Data Buffer, and only a portion of the record was returned (as much as the" & vbCrLf & "Data Buffer Length parameter specified)." & vbCrLf & vbCrLf & "For inserts, only the entire record will be inserted." & vbCrLf & vbCrLf & "For the Create, Stat, and Create Index operations, the Data Buffer was not" & vbCrLf & "large enough to hold the file and key specifications.  For the Create operation" & vbCrLf & "a status 22 may have resulted from the ""Number of Indices"" parameter" & vbCrLf & "in the file specification indicating more key segments than are present or" & vbCrLf & "that the last key segment has the Segmented Flag set." & vbCrLf & vbCrLf & "Typically this error occurs because Peachtree has somehow written a journal" & vbCrLf & "record with the wrong length.  It ignores this error during normal operations," & vbCrLf & "but the error can cause problems later, such as during closing of the year."
            Case 23
                Return "Position Block Length:" & vbCrLf & "The Position Block parameter was not 128 bytes in length."
            Case 24
                Return "Page Size Error:" & vbCrLf & "The page size was invalid.  A page size must be a multiple of 512 bytes and" & vbCrLf & "no larger than 4096.  For the Create operation, a Page Size Error is often" & vbCrLf & "the result of an improper Data Buffer."
            Case 25
                Return "Create I/O Error:" & vbCrLf & "The file specified could not be created due to a full disk or directory.  This" & vbCrLf & "status is returned when an attempt is made to create over an existing file" & vbCrLf & "when the file is opened or the Key Number is set to (-1)."
            Case 26
                Return "Number of Keys:" & vbCrLf & "The number of keys specified was invalid.  The maximum number of keys is 119." & vbCrLf & "Page size also limits the maximum number of keys."
            Case 27
                Return "Invalid Key Position:" & vbCrLf & "The key segment position specified exceeded the defined record length for" & vbCrLf & "the file. Either the key position or the key position plus the key length was" & vbCrLf & "greater than the record length.  For variable-length records, all keys must" & vbCrLf & "reside in the fixed record portion.  For Key-Only files, the key must begin in" & vbCrLf & "the first byte of the record."
            Case 41
                Return "Operation Not Allowed:" & vbCrLf & "An attempt was made to perform an operation that was not allowed at that" & vbCrLf & "particular time.  This condition can occur from one of the following:" & vbCrLf & "   o A Step, Update, or Delete operation on a Key-Only file" & vbCrLf & "   o A Get operation on a Data-Only file"
            Case 46
                Return "Access to File Denied:" & vbCrLf & "An attempt was made to perform an update, delete, or insert operation on a " & vbCrLf & "file that was opened in Read-Only mode.  Otherwise, an attempt was made" & vbCrLf & "to update a file where the owner name was not specified."
            Case 58
                Return "Compression Buffer Too Short:" & vbCrLf & "An attempt was made to read or write a record that is longer than the value" & vbCrLf & "specified for the size of the compression buffer.  Reload Btrieve with a" & vbCrLf & "larger 'Maximum Compressed Record Size' option (/U for workstation Btrieve)" & vbCrLf & "that is at least as large as the largest record your application will access."
            Case 80
                Return "Record Conflict:" & vbCrLf & "A file modification operation was attempted to modify a record that was" & vbCrLf & "modified by another application since time the record was retrieved." & vbCrLf & "The record must be retrieved again before it can be modified."
            Case 84
                Return "Record Locked:" & vbCrLf & "An attempt was made to update or lock a record that was currently locked," & vbCrLf & "or to lock a file that has locked records.  Continue to retry the operation" & vbCrLf & "until the record becomes unlocked."
            Case 85
                Return "File Locked:" & vbCrLf & "An attempt was made to use a No-Wait lock to update or lock a record in a " & vbCrLf & "file that is currently locked by another application. Continue to retry" & vbCrLf & "the operation until the file becomes unlocked."
            Case 86
                Return "File Table full:" & vbCrLf & "An attempt was made to open a file while Btrieve's internal file table" & vbCrLf & "was full.  Reload Btrieve with a larger 'Maximum Number of Open Files'" & vbCrLf & "option (/F parameter for workstation Btrieve) that is sufficient to " & vbCrLf & "handle all concurrently open files in the application."
            Case 87
                Return "Handle table full:" & vbCrLf & "An attempt was made to open a file while Btrieve's internal file handle table" & vbCrLf & "was full.  Reload Btrieve with a larger 'Maximum Number of File Handles' option."
            Case 88
                Return "Incompatible Mode Error:" & vbCrLf & "An attempt was made to open a file while another application had the same" & vbCrLf & "file open in an incompatible mode."
            Case 94
                Return "Permission Error:" & vbCrLf & "An attempt was made to open a file in Read-Write mode (Key Number = 0) or" & vbCrLf & "create or update a file in a directory where 'Write' access rights are not" & vbCrLf & "granted."
            Case Else
                Return "Error description not available."
        End Select
    End Function

    Public Property ThreadIndex() As Short
        Get
            Try
                Return pbIndex
            Catch ex As Exception
                Err.Raise(-2147221405, "Btrieve.ThreadIndex", ex.Message)
                Return Nothing
            End Try
        End Get
        Set(Value As Short)
            ' Setting this repoints the instance at another slot. All later calls, including
            ' btOpen's IsOpen check, then act on that slot.
            pbIndex = Value
        End Set
    End Property

#End Region

#Region " BTR_File_Object "

    Protected Overridable Sub StorePeachtreeVersion(PTVersion As Double)
        ThreadArray(pbIndex).PeachtreeVersion = PTVersion
    End Sub

    ''' <summary>
    ''' Offset 0 of the data buffer holds the 4-byte record position, which btGetPosition fills and
    ''' btGetDirect consumes. Setting this overwrites the start of any record held in the buffer.
    ''' </summary>
    Public Property Position() As Integer
        Get
            Return GetInt32(pbIndex, 0)
        End Get
        Set(Value As Integer)
            PutInt32(pbIndex, 0, Value)
        End Set
    End Property

    Public Sub SetKeyByte(Data As Byte, Offset As Short)
        PutKeyByte(pbIndex, Offset, Data)
    End Sub

    Public Sub SetKeyGUID(sGUID As String, Offset As Short)
        PutKeyGUID(pbIndex, Offset, sGUID)
    End Sub

    Public Sub SetKeyInt16(value As Int16, Offset As Short)
        PutKeyInt16(pbIndex, Offset, value)
    End Sub

    Public Sub SetKeyInt32(value As Int32, Offset As Short)
        PutKeyInt32(pbIndex, Offset, value)
    End Sub

    Public Sub SetKeyString(Text As String, Length As Short, Offset As Short)
        PutKeyString(pbIndex, Offset, Text, Length)
    End Sub

    Public Sub SetKeyBTDate(InputDate As Date, Offset As Short)
        PutKeyBTDate(pbIndex, Offset, InputDate)
    End Sub

    Public Sub SetKeyTimestamp(Timestamp As Date, Offset As Short)
        ' The value is seconds since 1970-01-01 plus 25200. For example, 1970-01-01 00:00:10 gives
        ' 10 + 25200 = 25210. Dates whose seconds exceed the Int32 range raise an overflow in
        ' CInt.
        Dim t As Integer = CInt(DateDiff("s", "01/01/1970", Timestamp)) + 25200 ' 7 hours time zone difference
        PutKeyInt32(pbIndex, Offset, t)
    End Sub

    Public ReadOnly Property RecordLength() As Integer
        Get
            Return ThreadArray(pbIndex).RecordLength
        End Get
    End Property

    Public ReadOnly Property RecordLengthRead() As Integer
        Get
            ' This is the length returned by the most recent read, not the file's record length.
            Return ThreadArray(pbIndex).DataBufferLength
        End Get
    End Property

#End Region


#Region " File control object "

    Public ReadOnly Property FileFlags() As Int16
        Get
            Return ThreadArray(pbIndex).FileFlags
        End Get
    End Property

    Public ReadOnly Property FileVersionNumber() As Byte
        Get
            Return ThreadArray(pbIndex).FileVersionNumber
        End Get
    End Property

    ''' <summary>
    ''' Most operations overwrite this with 255 before calling, so a value set here lasts only until
    ''' the next call.
    ''' </summary>
    Public Property KeyBufferLength() As Byte
        Get
            Return ThreadArray(pbIndex).KeyBufferLength
        End Get
        Set(Value As Byte)
            ThreadArray(pbIndex).KeyBufferLength = Value
        End Set
    End Property

    Public ReadOnly Property KeyExtendedDataType(KeyIndex As Int16) As Byte
        Get
            ' An out-of-range index returns 0 instead of raising, so 0 cannot tell a missing key
            ' from a real zero value. The same rule holds for the other Key properties below.
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).ExtendedDataType
        End Get
    End Property

    Public ReadOnly Property KeyFlags(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).Flags
        End Get
    End Property

    Public ReadOnly Property KeyLength(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).Length
        End Get
    End Property

    Public ReadOnly Property KeyNumber(KeyIndex As Int16) As Byte
        Get
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).KeyNumber
        End Get
    End Property

    Public ReadOnly Property KeyPosition(KeyIndex As Int16) As Int16
        Get
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).Position
        End Get
    End Property

    Public ReadOnly Property KeyUniqueValues(KeyIndex As Int16) As Int32
        Get
            If KeyIndex < 0 Or KeyIndex >= ThreadArray(pbIndex).NumberOfIndices Then Return 0
            Return ThreadArray(pbIndex).Key(KeyIndex).UniqueValues
        End Get
    End Property

    Public ReadOnly Property NewGUID() As String
        Get
            ' Guid.ToString gives the lowercase hyphenated form, and braces are added around it.
            ' For example, "{0f8fad5b-d9cb-469f-a165-70867728950e}".
            Return "{" & Guid.NewGuid.ToString & "}"
        End Get
    End Property

    Public ReadOnly Property NumberOfIndices() As Byte
        Get
            Return ThreadArray(pbIndex).NumberOfIndices
        End Get
    End Property

    Public ReadOnly Property NumberOfRecords() As Int32
        Get
            Return ThreadArray(pbIndex).NumberOfRecords
        End Get
    End Property

    Public ReadOnly Property NumberOfUnusedDuplicatePointers() As Byte
        Get
            Return ThreadArray(pbIndex).NumberOfUnusedDuplicatePointers
        End Get
    End Property

    Public ReadOnly Property PageSize() As Int16
        Get
            Return ThreadArray(pbIndex).PageSize
        End Get
    End Property

    Public Property RecordByte(offset As Int32) As Byte
        Get
            Dim b As Byte = Marshal.ReadByte(ThreadArray(pbIndex).DataBuffer, offset)
            Return b
        End Get
        Set(value As Byte)
            ' The setter indexes through ThreadIndex and the getter through pbIndex, and both
            ' resolve to the same slot. Neither checks the offset against the buffer size.
            Marshal.WriteByte(ThreadArray(ThreadIndex).DataBuffer, offset, value)
        End Set
    End Property

#End Region

End Class

End Namespace
