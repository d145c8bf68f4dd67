' STAND-IN for the Btrieve record manager (the Windows DLL behind NativeMethods.BTRCALL), which
' is not on this machine. It keeps keyed record files in a format of its own (not Btrieve's) and
' carries out the operations that the program's calls through Btrieve.vb send, with Btrieve's
' status codes; any other operation is refused.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Namespace BtrieveRecordManager

''' <summary>One segment of a key: where it lies in the record, how long it is, how it compares.</summary>
Public Structure KeySegment
    Public Position As Integer
    Public Length As Integer
    Public Type As KeyType
    Public Sub New(ByVal Position As Integer, ByVal Length As Integer, ByVal Type As KeyType)
        Me.Position = Position : Me.Length = Length : Me.Type = Type
    End Sub
End Structure

Public Enum KeyType As Byte
    [String] = 0
    [Integer] = 1
    ZString = 11
End Enum

''' <summary>A key path: its segments and whether two records may share a value.</summary>
Public Class KeyDefinition
    Public Segments As KeySegment()
    Public Duplicates As Boolean
    Public Sub New(ByVal Duplicates As Boolean, ByVal ParamArray Segments As KeySegment())
        Me.Duplicates = Duplicates
        Me.Segments = Segments
    End Sub
    Public ReadOnly Property Length As Integer
        Get
            Dim n As Integer = 0
            For Each s As KeySegment In Segments : n += s.Length : Next
            Return n
        End Get
    End Property
End Class

Public Module RecordManager

    Private Const Magic As String = "RMSTANDIN1"
    Private Const PageSize As Short = 4096

    ' Status codes as PublicDefinitions.bts names them.
    Private Const stOK As Short = 0, stInvalidOperation As Short = 1, stIOError As Short = 2, stNotOpen As Short = 3,
        stKeyNotFound As Short = 4, stDuplicate As Short = 5, stInvalidKeyNumber As Short = 6,
        stInvalidPositioning As Short = 8, stEndOfFile As Short = 9, stFileNotFound As Short = 12,
        stBufferTooShort As Short = 22, stNotInTransaction As Short = 39

    ''' <summary>A record file, shared by every open of it.</summary>
    Private Class DataFile
        Public Path As String
        Public RecordLength As Integer
        Public Keys As KeyDefinition()
        Public NextId As Integer = 1
        Public Records As New SortedDictionary(Of Integer, Byte())
        Public Stamp As DateTime
        Public Saved As SortedDictionary(Of Integer, Byte())  ' the records at Begin Transaction
        Public SavedNextId As Integer
    End Class

    ''' <summary>One open of a file, named by the handle written into its position block.</summary>
    Private Class Cursor
        Public File As DataFile
        Public KeyNumber As Integer = -1
        Public RecordId As Integer   ' 0: no current record
        Public KeyValue As Byte()
        Public StepId As Integer
    End Class

    Private ReadOnly Files As New Dictionary(Of String, DataFile)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Cursors As New Dictionary(Of Integer, Cursor)
    Private NextHandle As Integer = 1
    Private InTransaction As Boolean
    Private ReadOnly Gate As New Object

    ''' <summary>
    ''' Creates an empty record file (the record manager's own call, used by whatever makes a
    ''' company). An existing file is replaced.
    ''' </summary>
    Public Sub CreateFile(ByVal Path As String, ByVal RecordLength As Integer, ByVal ParamArray Keys As KeyDefinition())
        SyncLock Gate
            Dim f As New DataFile With {.Path = LocalPath(Path), .RecordLength = RecordLength, .Keys = Keys}
            Save(f)
            Files(f.Path) = f
        End SyncLock
    End Sub

    ''' <summary>
    ''' The keyLength argument is ignored here. Btrieve checks it against the key and answers status
    ''' 21 when the key buffer is too short, which this stub never does.
    ''' </summary>
    Public Function BTRCALL(ByVal Operation As Short, ByVal posBlk() As Byte, ByVal dataBuffer As IntPtr, ByRef dataLength As Integer, ByVal keyBuffer() As Byte, ByVal keyLength As Byte, ByVal keyNum As Short) As Short
        SyncLock Gate
            Try
                Return Execute(Operation, posBlk, dataBuffer, dataLength, keyBuffer, keyNum)
            Catch ex As IOException
                Return stIOError
            End Try
        End SyncLock
    End Function

    ''' <summary>The signature btVersion binds to; the program does not ask for the version.</summary>
    Public Function BTRCALL(ByVal Operation As Short, ByVal posBlk() As Byte, ByRef DataBuffer As AvaTax_for_Peachtree.BTR_VERSION, ByRef dataLength As Integer, ByVal keyBuffer() As Byte, ByVal keyLength As Byte, ByVal keyNum As Short) As Short
        ' Every call through this overload gives status 1, so a Version operation is refused here,
        ' while Btrieve answers it with its version numbers.
        Return stInvalidOperation
    End Function

    Private Function Execute(ByVal Operation As Short, ByVal pb() As Byte, ByVal data As IntPtr, ByRef dataLength As Integer, ByVal key() As Byte, ByVal keyNum As Short) As Short
        ' Taking the remainder drops the bias, so this stub never takes or checks a record or file
        ' lock. Btrieve can answer a record that another client holds with status 84.
        Dim op As Integer = Operation Mod 100   ' lock biases (100-400) and 1000 (concurrent transaction)
        Select Case op
            Case 0 : Return Open(pb, key)
            ' A Begin Transaction while one is already open only returns 0 here, where Btrieve
            ' answers status 37. The one flag also makes a transaction cover every open in the
            ' process, not one client.
            Case 19 : InTransaction = True : Return stOK
            Case 20, 21 : Return EndTransaction(op = 21)
        End Select

        Dim c As Cursor = Nothing
        If pb Is Nothing OrElse Not Cursors.TryGetValue(BitConverter.ToInt32(pb, 0), c) Then Return stNotOpen
        Dim f As DataFile = c.File
        Refresh(f)

        Select Case op
            Case 1
                Cursors.Remove(BitConverter.ToInt32(pb, 0))
                Array.Clear(pb, 0, 4)
                Return stOK
            Case 2 : Return Insert(c, data, dataLength, key, keyNum)
            Case 3 : Return Update(c, data, dataLength, key, keyNum)
            Case 5, 6, 9, 12 : Return GetByKey(c, op, data, dataLength, key, keyNum)
            Case 15 : Return Stat(f, data, dataLength)
            Case 24, 33 : Return StepTo(c, op, data, dataLength)
        End Select
        Return stInvalidOperation
    End Function

    ''' <summary>
    ''' Btrieve takes an open mode in keyNum and an owner name in the data buffer, but this stub
    ''' ignores both. Every open gets full access, and any number of opens, exclusive or not, may
    ''' share a file.
    ''' </summary>
    Private Function Open(ByVal pb() As Byte, ByVal key() As Byte) As Short
        Dim name As String = ZString(key, 0, key.Length)
        Dim path As String = LocalPath(name)
        Dim f As DataFile = Nothing
        If Not Files.TryGetValue(path, f) Then
            If Not File.Exists(path) Then Return stFileNotFound
            f = New DataFile With {.Path = path}
            Load(f)
            Files(path) = f
        End If
        Dim handle As Integer = NextHandle
        NextHandle += 1
        Cursors(handle) = New Cursor With {.File = f}
        Array.Clear(pb, 0, pb.Length)
        Array.Copy(BitConverter.GetBytes(handle), pb, 4)
        Return stOK
    End Function

    Private Function Insert(ByVal c As Cursor, ByVal data As IntPtr, ByVal dataLength As Integer, ByVal key() As Byte, ByVal keyNum As Short) As Short
        Dim f As DataFile = c.File
        Dim rec(f.RecordLength - 1) As Byte
        Marshal.Copy(data, rec, 0, Math.Min(dataLength, f.RecordLength))
        If Conflicts(f, rec, 0) Then Return stDuplicate
        Snapshot(f)
        Dim id As Integer = f.NextId
        f.NextId += 1
        f.Records(id) = rec
        Save(f)
        SetPosition(c, id, If(keyNum >= 0 AndAlso keyNum < f.Keys.Length, keyNum, 0), key)
        Return stOK
    End Function

    Private Function Update(ByVal c As Cursor, ByVal data As IntPtr, ByVal dataLength As Integer, ByVal key() As Byte, ByVal keyNum As Short) As Short
        Dim f As DataFile = c.File
        If c.RecordId = 0 OrElse Not f.Records.ContainsKey(c.RecordId) Then Return stInvalidPositioning
        Dim rec(f.RecordLength - 1) As Byte
        Marshal.Copy(data, rec, 0, Math.Min(dataLength, f.RecordLength))
        If Conflicts(f, rec, c.RecordId) Then Return stDuplicate
        Snapshot(f)
        f.Records(c.RecordId) = rec
        Save(f)
        ' The position stays on this record, on the key path it was read by.
        SetPosition(c, c.RecordId, If(c.KeyNumber >= 0, c.KeyNumber, If(keyNum >= 0 AndAlso keyNum < f.Keys.Length, keyNum, 0)), Nothing)
        Return stOK
    End Function

    Private Function Conflicts(ByVal f As DataFile, ByVal rec() As Byte, ByVal exceptId As Integer) As Boolean
        For k As Integer = 0 To f.Keys.Length - 1
            If f.Keys(k).Duplicates Then Continue For
            Dim v As Byte() = KeyOf(f, k, rec)
            For Each pair In f.Records
                If pair.Key <> exceptId AndAlso Compare(f.Keys(k), v, KeyOf(f, k, pair.Value)) = 0 Then Return True
            Next
        Next
        Return False
    End Function

    Private Function GetByKey(ByVal c As Cursor, ByVal op As Integer, ByVal data As IntPtr, ByRef dataLength As Integer, ByVal key() As Byte, ByVal keyNum As Short) As Short
        Dim f As DataFile = c.File
        If keyNum < 0 OrElse keyNum >= f.Keys.Length Then Return stInvalidKeyNumber
        Dim kd As KeyDefinition = f.Keys(keyNum)
        Dim order As List(Of Integer) = Ordered(f, keyNum)
        Dim found As Integer = 0
        Select Case op
            Case 12 : If order.Count > 0 Then found = order(0)
            Case 6
                ' A Get Next on a key path other than the one the cursor was positioned by answers
                ' status 8 here. Btrieve answers that case with status 7.
                If c.RecordId = 0 OrElse c.KeyNumber <> keyNum Then Return stInvalidPositioning
                ' The next entry after the current one, by key value then by record.
                For Each id As Integer In order
                    Dim cmp As Integer = Compare(kd, KeyOf(f, keyNum, f.Records(id)), c.KeyValue)
                    If cmp > 0 OrElse (cmp = 0 AndAlso id > c.RecordId) Then found = id : Exit For
                Next
            Case Else
                Dim wanted(kd.Length - 1) As Byte
                Array.Copy(key, wanted, Math.Min(wanted.Length, key.Length))
                For Each id As Integer In order
                    Dim cmp As Integer = Compare(kd, KeyOf(f, keyNum, f.Records(id)), wanted)
                    If (op = 5 AndAlso cmp = 0) OrElse (op = 9 AndAlso cmp >= 0) Then found = id : Exit For
                    If op = 5 AndAlso cmp > 0 Then Exit For
                Next
                If found = 0 Then Return If(op = 5, stKeyNotFound, stEndOfFile)
        End Select
        If found = 0 Then Return stEndOfFile
        Return Deliver(c, found, keyNum, data, dataLength, key)
    End Function

    Private Function StepTo(ByVal c As Cursor, ByVal op As Integer, ByVal data As IntPtr, ByRef dataLength As Integer) As Short
        Dim ids As New List(Of Integer)(c.File.Records.Keys)
        Dim found As Integer = 0
        Select Case op
            Case 33 : If ids.Count > 0 Then found = ids(0)
            Case 24 : found = ids.FirstOrDefault(Function(i) i > c.StepId)
        End Select
        If found = 0 Then Return stEndOfFile
        Dim status As Short = Deliver(c, found, -1, data, dataLength, Nothing)
        c.StepId = found
        Return status
    End Function

    ''' <summary>Copies the record to the data buffer and makes it current.</summary>
    Private Function Deliver(ByVal c As Cursor, ByVal id As Integer, ByVal keyNum As Integer, ByVal data As IntPtr, ByRef dataLength As Integer, ByVal key() As Byte) As Short
        Dim rec As Byte() = c.File.Records(id)
        SetPosition(c, id, keyNum, key)
        If dataLength < rec.Length Then
            Marshal.Copy(rec, 0, data, Math.Max(dataLength, 0))
            Return stBufferTooShort
        End If
        Marshal.Copy(rec, 0, data, rec.Length)
        dataLength = rec.Length
        Return stOK
    End Function

    Private Sub SetPosition(ByVal c As Cursor, ByVal id As Integer, ByVal keyNum As Integer, ByVal key() As Byte)
        c.RecordId = id
        c.StepId = id
        c.KeyNumber = keyNum
        If keyNum < 0 Then Exit Sub
        c.KeyValue = KeyOf(c.File, keyNum, c.File.Records(id))
        If key IsNot Nothing Then Array.Copy(c.KeyValue, key, Math.Min(c.KeyValue.Length, key.Length))
    End Sub

    Private Function Stat(ByVal f As DataFile, ByVal data As IntPtr, ByRef dataLength As Integer) As Short
        Dim size As Integer = 16 + 16 * f.Keys.Length
        If dataLength < size Then Return stBufferTooShort
        Dim b(size - 1) As Byte
        Array.Copy(BitConverter.GetBytes(CUShort(f.RecordLength)), 0, b, 0, 2)
        Array.Copy(BitConverter.GetBytes(PageSize), 0, b, 2, 2)
        b(4) = CByte(f.Keys.Length)
        b(5) = &H90
        Array.Copy(BitConverter.GetBytes(f.Records.Count), 0, b, 6, 4)
        For k As Integer = 0 To f.Keys.Length - 1
            Dim kd As KeyDefinition = f.Keys(k)
            Dim o As Integer = 16 + 16 * k
            Array.Copy(BitConverter.GetBytes(CShort(kd.Segments(0).Position + 1)), 0, b, o, 2)
            Array.Copy(BitConverter.GetBytes(CShort(kd.Length)), 0, b, o + 2, 2)
            Array.Copy(BitConverter.GetBytes(CShort(If(kd.Duplicates, 1, 0) Or If(kd.Segments.Length > 1, &H10, 0))), 0, b, o + 4, 2)
            Dim unique As New HashSet(Of String)
            For Each r As Byte() In f.Records.Values : unique.Add(Convert.ToBase64String(KeyOf(f, k, r))) : Next
            Array.Copy(BitConverter.GetBytes(unique.Count), 0, b, o + 6, 4)
            b(o + 10) = kd.Segments(0).Type
            b(o + 14) = CByte(k)
        Next
        Marshal.Copy(b, 0, data, size)
        dataLength = size
        Return stOK
    End Function

    ' --- key values and order ---

    Private Function KeyOf(ByVal f As DataFile, ByVal k As Integer, ByVal rec() As Byte) As Byte()
        Dim kd As KeyDefinition = f.Keys(k)
        Dim v(kd.Length - 1) As Byte
        Dim o As Integer = 0
        For Each s As KeySegment In kd.Segments
            Array.Copy(rec, s.Position, v, o, Math.Max(0, Math.Min(s.Length, rec.Length - s.Position)))
            o += s.Length
        Next
        Return v
    End Function

    ''' <summary>Compares two values of a key, segment by segment, ascending.</summary>
    Private Function Compare(ByVal kd As KeyDefinition, ByVal a() As Byte, ByVal b() As Byte) As Integer
        Dim o As Integer = 0
        For Each s As KeySegment In kd.Segments
            Dim cmp As Integer
            Select Case s.Type
                Case KeyType.Integer
                    cmp = IntegerOf(a, o, s.Length).CompareTo(IntegerOf(b, o, s.Length))
                Case KeyType.ZString
                    cmp = String.CompareOrdinal(ZString(a, o, s.Length), ZString(b, o, s.Length))
                Case Else
                    cmp = 0
                    For i As Integer = o To o + s.Length - 1
                        cmp = a(i).CompareTo(b(i))
                        If cmp <> 0 Then Exit For
                    Next
            End Select
            If cmp <> 0 Then Return Math.Sign(cmp)
            o += s.Length
        Next
        Return 0
    End Function

    Private Function IntegerOf(ByVal b() As Byte, ByVal o As Integer, ByVal length As Integer) As Long
        Select Case length
            Case 1 : Return b(o)
            Case 2 : Return BitConverter.ToInt16(b, o)
            Case 4 : Return BitConverter.ToInt32(b, o)
            Case Else : Return BitConverter.ToInt64(b, o)
        End Select
    End Function

    Private Function ZString(ByVal b() As Byte, ByVal o As Integer, ByVal length As Integer) As String
        Dim sb As New Text.StringBuilder
        For i As Integer = o To Math.Min(o + length, b.Length) - 1
            If b(i) = 0 Then Exit For
            sb.Append(ChrW(b(i)))
        Next
        Return sb.ToString
    End Function

    Private Function Ordered(ByVal f As DataFile, ByVal k As Integer) As List(Of Integer)
        Dim ids As New List(Of Integer)(f.Records.Keys)
        Dim kd As KeyDefinition = f.Keys(k)
        ids.Sort(Function(x, y)
                     Dim cmp As Integer = Compare(kd, KeyOf(f, k, f.Records(x)), KeyOf(f, k, f.Records(y)))
                     Return If(cmp <> 0, cmp, x.CompareTo(y))
                 End Function)
        Return ids
    End Function

    ' --- transactions: the first change to a file inside one keeps its records, abort puts them back ---

    Private Sub Snapshot(ByVal f As DataFile)
        If InTransaction AndAlso f.Saved Is Nothing Then
            f.Saved = New SortedDictionary(Of Integer, Byte())(f.Records)
            f.SavedNextId = f.NextId
        End If
    End Sub

    Private Function EndTransaction(ByVal abort As Boolean) As Short
        If Not InTransaction Then Return stNotInTransaction
        InTransaction = False
        For Each f As DataFile In Files.Values
            If f.Saved Is Nothing Then Continue For
            If abort Then
                f.Records = f.Saved
                f.NextId = f.SavedNextId
                Save(f)
            End If
            f.Saved = Nothing
        Next
        Return stOK
    End Function

    ' --- the file format: a header line of the stand-in's own, the key definitions, then records ---

    Private Function LocalPath(ByVal name As String) As String
        Dim p As String = name.Trim
        If IO.Path.DirectorySeparatorChar = "/"c Then p = p.Replace("\"c, "/"c)
        p = IO.Path.GetFullPath(p)
        ' Names match without regard to case, as on the Windows host.
        Dim dir As String = IO.Path.GetDirectoryName(p)
        If Directory.Exists(dir) AndAlso Not File.Exists(p) Then
            For Each candidate As String In Directory.GetFiles(dir)
                If String.Equals(IO.Path.GetFileName(candidate), IO.Path.GetFileName(p), StringComparison.OrdinalIgnoreCase) Then Return candidate
            Next
        End If
        Return p
    End Function

    Private Sub Save(ByVal f As DataFile)
        Using w As New BinaryWriter(File.Create(f.Path))
            w.Write(Magic)
            w.Write(f.RecordLength)
            w.Write(f.NextId)
            w.Write(f.Keys.Length)
            For Each kd As KeyDefinition In f.Keys
                w.Write(kd.Duplicates)
                w.Write(kd.Segments.Length)
                For Each s As KeySegment In kd.Segments
                    w.Write(s.Position) : w.Write(s.Length) : w.Write(CByte(s.Type))
                Next
            Next
            w.Write(f.Records.Count)
            For Each pair In f.Records
                w.Write(pair.Key)
                w.Write(pair.Value)
            Next
        End Using
        f.Stamp = File.GetLastWriteTimeUtc(f.Path)
    End Sub

    Private Sub Load(ByVal f As DataFile)
        Using r As New BinaryReader(File.OpenRead(f.Path))
            If r.ReadString() <> Magic Then Throw New IOException("Not a record file: " & f.Path)
            f.RecordLength = r.ReadInt32()
            f.NextId = r.ReadInt32()
            Dim keys(r.ReadInt32() - 1) As KeyDefinition
            For k As Integer = 0 To keys.Length - 1
                Dim dups As Boolean = r.ReadBoolean()
                Dim segs(r.ReadInt32() - 1) As KeySegment
                For s As Integer = 0 To segs.Length - 1
                    segs(s) = New KeySegment(r.ReadInt32(), r.ReadInt32(), CType(r.ReadByte(), KeyType))
                Next
                keys(k) = New KeyDefinition(dups, segs)
            Next
            f.Keys = keys
            f.Records = New SortedDictionary(Of Integer, Byte())
            For i As Integer = 1 To r.ReadInt32()
                Dim id As Integer = r.ReadInt32()
                f.Records(id) = r.ReadBytes(f.RecordLength)
            Next
        End Using
        f.Stamp = File.GetLastWriteTimeUtc(f.Path)
    End Sub

    ''' <summary>Reads the file again when another process has written it since.</summary>
    Private Sub Refresh(ByVal f As DataFile)
        If f.Saved Is Nothing AndAlso File.Exists(f.Path) AndAlso File.GetLastWriteTimeUtc(f.Path) <> f.Stamp Then Load(f)
    End Sub

End Module
End Namespace
