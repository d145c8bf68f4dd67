' The record manager's rules that the jobs rest on, through Btrieve.vb and the record classes, on
' the sample company.
Public Class RecordManagerTests
    Private ReadOnly ptf As New PublicDefinitions.ptf
    Private ReadOnly Company As String = SupportTests.TempFolder()

    Public Sub New()
        SampleCompany.SampleCompany.Create(Company)
    End Sub

    Private Function Open(ByVal Name As String) As Btrieve
        Dim bt As New Btrieve
        Assert.Equal(0, CInt(bt.btOpen(Company & "\" & Name, 0)))
        Return bt
    End Function

    <Fact>
    Public Sub TheSampleCompanyReadsBackWhatWasWritten()
        Dim bt As Btrieve = Open(ptf.Customer)
        Dim c As New Customers
        c.Initialize(bt.ThreadIndex)
        bt.SetKeyInt32(3, 0)
        Assert.Equal(0, CInt(bt.btGetEqual(4)))
        Assert.Equal("CASCADE", c.CustomerID)
        Assert.Equal("RS-44120", c.ResaleNumber)
        Assert.Equal(3, bt.NumberOfRecords)

        Dim h As New JrnlHdr, hb As Btrieve = Open(ptf.JrnlHdr)
        h.Initialize(hb.ThreadIndex)
        hb.SetKeyInt32(2, 0)
        Assert.Equal(0, CInt(hb.btGetEqual(1)))
        Assert.Equal("1002", h.Reference)
        Assert.Equal("AVATAX", h.SalesTaxCode)
        Assert.Equal(Today, h.TrxDate)
        Assert.Equal(285.0, h.Amount)
        Assert.Equal("New York", h.ShipToCity)
    End Sub

    <Fact>
    Public Sub KeyOrderKeepsDuplicatesAndGreaterOrEqualThenNextWalksAHeadersRows()
        Dim bt As Btrieve = Open(ptf.JrnlRow)
        Dim r As New JrnlRow
        r.Initialize(bt.ThreadIndex)
        bt.SetKeyInt32(2, 0)
        Dim status As Integer = bt.btGetGreaterThanOrEqual(0)
        Dim lines As New List(Of Short)
        Do While status = 0 AndAlso r.NRecord = 2
            lines.Add(r.LineNo)
            status = bt.btGetNext(0)
        Loop
        ' Rows of header 2 (summary, two items, freight, tax) in the order they were written.
        Assert.Equal(New Short() {0, 1, 2, 3, 4}, lines.ToArray)
        Assert.Equal(0, status)
        Assert.Equal(3, r.NRecord)
    End Sub

    <Fact>
    Public Sub GetsReportMissingKeysAndTheEnds()
        Dim bt As Btrieve = Open(ptf.Customer)
        bt.SetKeyString("NOBODY" & vbNullChar, 7, 0)
        Assert.Equal(4, CInt(bt.btGetEqual(0)))
        Assert.Equal(0, CInt(bt.btGetLast(0)))
        Assert.Equal(9, CInt(bt.btGetNext(0)))
        Assert.Equal(12, CInt(New Btrieve().btOpen(Company & "\Missing.dat", 0)))
    End Sub

    <Fact>
    Public Sub AnUpdateKeepsThePositionAndAUniqueKeyRefusesADuplicate()
        Dim bt As Btrieve = Open(ptf.Customer)
        Dim c As New Customers
        c.Initialize(bt.ThreadIndex)
        Assert.Equal(0, CInt(bt.btGetFirst(0)))
        Assert.Equal("ALPINE", c.CustomerID)
        c.CreditLimit = 5000
        Assert.Equal(0, CInt(bt.btUpdate(0)))
        Assert.Equal(0, CInt(bt.btGetNext(0)))
        Assert.Equal("BAYVIEW", c.CustomerID)
        c.CustomerID = "ALPINE"
        Assert.Equal(5, CInt(bt.btUpdate(0)))
    End Sub

    <Fact>
    Public Sub TwoOpensOfOneFileKeepTheirOwnPositionAndSeeEachOthersChanges()
        Dim a As Btrieve = Open(ptf.Customer), b As Btrieve = Open(ptf.Customer)
        Dim ca As New Customers, cb As New Customers
        ca.Initialize(a.ThreadIndex)
        cb.Initialize(b.ThreadIndex)
        a.btGetFirst(0)
        b.btGetLast(0)
        Assert.Equal("ALPINE", ca.CustomerID)
        Assert.Equal("CASCADE", cb.CustomerID)
        ca.CustomerBillToName = "Alpine Renamed"
        a.btUpdate(0)
        b.SetKeyInt32(1, 0)
        b.btGetEqual(4)
        Assert.Equal("Alpine Renamed", cb.CustomerBillToName)
    End Sub

    <Fact>
    Public Sub AbortUndoesEveryChangeSinceBeginAcrossFiles()
        Dim h As Btrieve = Open(ptf.JrnlHdr), r As Btrieve = Open(ptf.JrnlRow)
        Dim hdr As New JrnlHdr, row As New JrnlRow
        hdr.Initialize(h.ThreadIndex)
        row.Initialize(r.ThreadIndex)
        h.btBeginTransaction(True)
        h.SetKeyInt32(1, 0)
        h.btGetEqual(1)
        hdr.Amount = 1
        Assert.Equal(0, CInt(h.btUpdate(1)))
        row.ClearRecord()
        row.NRecord = 1
        row.LineNo = 9
        Assert.Equal(0, CInt(r.btInsert(0)))
        Assert.Equal(0, CInt(h.btAbortTransaction()))

        h.SetKeyInt32(1, 0)
        h.btGetEqual(1)
        Assert.Equal(192.5, hdr.Amount)
        r.SetKeyInt32(1, 0)
        r.SetKeyInt16(9, 4)
        Assert.Equal(4, CInt(r.btGetEqual(1)))
    End Sub
End Class
