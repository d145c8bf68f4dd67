' The PawCom2 core's rules, through the record classes' own properties.
Public Class CoreTests
    Private Shared Function Slot(ByVal Version As Double) As Short
        Dim bt As New Btrieve
        ThreadArray(bt.ThreadIndex).PeachtreeVersion = Version
        ClearBuffer(bt.ThreadIndex)
        Return bt.ThreadIndex
    End Function

    <Fact>
    Public Sub EachFieldTypeIsWrittenAndReadBack()
        Dim c As New Customers
        c.Initialize(Slot(21))
        c.CustomerID = "ALDRED"
        c.DiscountDays = -12
        c.Index = 123456
        c.Inactive = True
        c.CustomerSinceDate = #3/14/2024#
        c.GUID = "{0f8fad5b-d9cb-469f-a165-70867728950e}"
        c.CreditLimit = 12345678901.23
        Assert.Equal("ALDRED", c.CustomerID)
        Assert.Equal(CShort(-12), c.DiscountDays)
        Assert.Equal(123456, c.Index)
        Assert.True(c.Inactive)
        Assert.Equal(#3/14/2024#, c.CustomerSinceDate)
        Assert.Equal("{0f8fad5b-d9cb-469f-a165-70867728950e}", c.GUID)
        Assert.Equal(12345678901.23, c.CreditLimit)
    End Sub

    <Fact>
    Public Sub AStringKeepsItsTerminatorWithinItsWidth()
        Dim c As New Customers
        c.Initialize(Slot(21))
        c.CustomerType = "WHOLESALE-LONG"
        c.Contact = "Pat"
        ' CustomerType is 9 wide: 8 characters and the NUL; Contact, right after it, is untouched.
        Assert.Equal("WHOLESAL", c.CustomerType)
        Assert.Equal("Pat", c.Contact)
    End Sub

    <Fact>
    Public Sub AFieldTheLayoutLacksReadsItsDefaultAndWritesNothing()
        Dim c As New Customers
        c.Initialize(Slot(21))
        c.CustomerID = "KEEP"
        c.GLSalesAccountID = "40000"
        Assert.Equal("", c.GLSalesAccountID)
        Assert.Equal("KEEP", c.CustomerID)
    End Sub

    <Theory>
    <InlineData(21.0)>
    <InlineData(18.0)>
    <InlineData(12.0)>
    Public Sub AmountsTakeTheWidthOfTheirVersion(ByVal Version As Double)
        ' DiscountPercent, CreditLimit and ChargeFinanceCharges follow each other at the amount
        ' width of the version: a wrong width would overwrite a neighbour.
        Dim c As New Customers
        c.Initialize(Slot(Version))
        c.ChargeFinanceCharges = True
        c.DiscountPercent = 2.5
        c.CreditLimit = -1234.56
        Assert.Equal(2.5, c.DiscountPercent)
        Assert.Equal(-1234.56, c.CreditLimit)
        Assert.True(c.ChargeFinanceCharges)
    End Sub

    <Fact>
    Public Sub ClearRecordGivesZeroAmounts()
        Dim c As New Customers
        c.Initialize(Slot(21))
        c.CreditLimit = 99
        c.ClearRecord()
        Assert.Equal(0.0, c.CreditLimit)
        Assert.Equal("", c.CustomerID)
    End Sub

    <Fact>
    Public Sub SlotsAreHandedOutAndReused()
        Dim dir As String = SupportTests.TempFolder()
        RecordManager.CreateFile(Path.Combine(dir, "Customer.dat"), 100, New BtrieveRecordManager.KeyDefinition(False, New BtrieveRecordManager.KeySegment(0, 21, BtrieveRecordManager.KeyType.ZString)))
        Dim a As New Btrieve, b As New Btrieve
        Assert.Equal(0, a.btOpen(dir & "\Customer.dat"))
        Assert.Equal(0, b.btOpen(dir & "\Customer.dat"))
        Assert.NotEqual(a.ThreadIndex, b.ThreadIndex)
        Dim first As Short = a.ThreadIndex
        a.btClose()
        Dim c As New Btrieve
        Assert.Equal(first, c.ThreadIndex)
        b.btClose()
    End Sub

    <Fact>
    Public Sub PeachtreeVersionComesFromTheFolderVersionTxt()
        Dim dir As String = SupportTests.TempFolder()
        Assert.Equal(0.0, PeachtreeVersion(dir & "\Company.dat"))
        File.WriteAllText(Path.Combine(dir, "VERSION.TXT"), "2403")
        Assert.Equal(21.0, PeachtreeVersion(dir & "\Company.dat"))
    End Sub

    <Fact>
    Public Sub IniFileReadsAKeyOfASectionOrGivesTheDefault()
        Dim file As String = Path.Combine(SupportTests.TempFolder(), "peachw.ini")
        IO.File.WriteAllLines(file, New String() {"[Other]", "DATAPATH=wrong", "[Lib]", " datapath = C:\Sage\Company "})
        Dim ini As New IniFile(file)
        Assert.Equal("C:\Sage\Company", ini.GetString("Lib", "DATAPATH", ""))
        Assert.Equal("none", ini.GetString("Lib", "Missing", "none"))
        Assert.Equal("none", New IniFile(file & ".gone").GetString("Lib", "DATAPATH", "none"))
    End Sub
End Class
