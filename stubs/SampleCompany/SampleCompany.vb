' STAND-IN for the accounting program's sample company (the host program writes company data; it
' is not on this machine). Creates a company folder at version 21 (VERSION.TXT as Support.VersionInfo
' reads it), writes its records through the program's own record classes and Btrieve.btInsert, and
' records the company in the registry's Open History, where frmSelectPeachtreeDatabase looks.
'   usage: SampleCompany.exe <company folder>
Option Explicit On

Namespace SampleCompany
Public Module SampleCompany

    Public Const CompanyName As String = "Cedar Ridge Outfitters"
    Private ptf As New PublicDefinitions.ptf
    Private Folder As String

    Public Function Main(ByVal args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: SampleCompany.exe <company folder>")
            Return 2
        End If
        Dim path As String = IO.Path.GetFullPath(args(0))
        Create(path)
        Register(path)
        Console.WriteLine(CompanyName & " created in " & path)
        Return 0
    End Function

    ' Segments of a key: (position, length, type) triples.
    Private Function Key(ByVal Duplicates As Boolean, ByVal ParamArray Parts As Object()) As KeyDefinition
        Dim segs As New List(Of KeySegment)
        For i As Integer = 0 To Parts.Length - 1 Step 3
            segs.Add(New KeySegment(CInt(Parts(i)), CInt(Parts(i + 1)), CType(Parts(i + 2), KeyType)))
        Next
        Return New KeyDefinition(Duplicates, segs.ToArray)
    End Function

    Private Const Z As KeyType = KeyType.ZString, I As KeyType = KeyType.Integer, S As KeyType = KeyType.String

    ''' <summary>Makes the company's files (version 21 layouts) and fills them.</summary>
    Public Sub Create(ByVal CompanyFolder As String)
        Folder = CompanyFolder
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "VERSION.TXT"), "2403" & vbCrLf)

        Make(ptf.CompanyInformation, 1300, Key(False, 0, 4, S))
        Make(ptf.General, 13000, Key(False, 0, 2, I))
        Make(ptf.Customer, 3200, Key(False, 0, 21, Z), Key(True, 1996, 40, Z), Key(True, 21, 9, Z), Key(True, 93, 21, Z), Key(False, 2355, 4, I))
        Make(ptf.Address, 230, Key(False, 0, 4, I), Key(True, 8, 4, I, 12, 4, I), Key(True, 4, 4, I, 12, 4, I))
        Make(ptf.Vendor, 2700, Key(False, 0, 21, Z), Key(False, 2290, 4, I))
        Make(ptf.Employee, 13400, Key(False, 0, 21, Z), Key(True, 41, 40, Z), Key(True, 149, 21, Z), Key(True, 170, 3, Z), Key(False, 21, 4, I))
        Make(ptf.LineItem, 6300, Key(False, 0, 21, Z), Key(True, 119, 2, I), Key(False, 68, 4, I))
        Make(ptf.Chart, 3000, Key(False, 0, 16, Z), Key(True, 16, 2, I), Key(True, 18, 31, Z), Key(False, 66, 4, I))
        Make(ptf.SalesTaxCode, 110, Key(False, 0, 9, Z))
        Make(ptf.TaxAuthority, 140, Key(False, 0, 9, Z))
        Make(ptf.JrnlHdr, 6300, Key(True, 13, 4, I), Key(False, 37, 4, I), Key(True, 17, 4, S), Key(True, 7, 2, I, 17, 4, S),
             Key(True, 92, 21, Z), Key(True, 41, 31, Z), Key(True, 117, 9, Z), Key(True, 7, 2, I, 5, 2, I, 92, 21, Z))
        Make(ptf.JrnlRow, 513, Key(True, 4, 4, I), Key(True, 4, 4, I, 8, 2, I))

        WriteCompany()
        WriteGeneral()
        WriteChart()
        WriteTaxCode()
        WriteItems()
        WriteEmployee()
        WriteCustomers()
        WriteVendors()
        WriteTransactions()
    End Sub

    Private Sub Make(ByVal Name As String, ByVal RecordLength As Integer, ByVal ParamArray Keys As KeyDefinition())
        RecordManager.CreateFile(IO.Path.Combine(Folder, Name), RecordLength, Keys)
    End Sub

    ''' <summary>Opens a file, lets Fill write one record per call through the record class, inserts each.</summary>
    Private Sub Insert(ByVal Name As String, ByVal Count As Integer, ByVal Fill As Action(Of Btrieve, Integer))
        Dim bt As New Btrieve
        Dim status As Integer = bt.btOpen(Folder & "\" & Name, 0)
        If status <> 0 Then Throw New InvalidOperationException("open " & Name & ": " & status)
        For n As Integer = 1 To Count
            Fill(bt, n)
            status = bt.btInsert(0)
            If status <> 0 Then Throw New InvalidOperationException("insert into " & Name & ": " & status)
        Next
        bt.btClose()
    End Sub

    Private Sub WriteCompany()
        Insert(ptf.CompanyInformation, 1, Sub(bt, n)
                                              Dim c As New CompanyInformation
                                              c.Initialize(bt.ThreadIndex)
                                              c.ClearRecord()
                                              c.CompanyName = CompanyName
                                              c.Address1 = "1200 Harbor Way"
                                              c.City = "Seattle"
                                              c.State = "WA"
                                              c.Zipcode = "98101"
                                              c.Country = "USA"
                                          End Sub)
    End Sub

    Public Function CurrentPeriod() As Short
        ' Period 15 is January of last year, one period a month, to period 41.
        Return CShort(27 + Today.Month - 1)
    End Function

    Private Sub WriteGeneral()
        Insert(ptf.General, 3, Sub(bt, n)
                                   Dim RecordType As Short = {1, 4, 7}(n - 1)
                                   Dim g As New GeneralData
                                   g.Initialize(bt.ThreadIndex)
                                   g.ClearRecord()
                                   If RecordType = 1 Then
                                       Dim d As New DefaultCustomerData
                                       d.Initialize(bt.ThreadIndex)
                                       d.NextInvoiceNumber = "1002"
                                   ElseIf RecordType = 4 Then
                                       Dim first As New Date(Today.Year - 1, 1, 1)
                                       For p As Short = 0 To 41
                                           g.PeriodStartDate(p) = first.AddMonths(p - 15)
                                           g.PeriodEndDate(p) = first.AddMonths(p - 14).AddDays(-1)
                                       Next
                                       g.CurrentPeriod = CurrentPeriod()
                                   Else
                                       Dim s As New DefaultShipMethod
                                       s.Initialize(bt.ThreadIndex)
                                       Dim methods As String() = {"Airborne", "Best Way", "Courier", "UPS Ground", "UPS Next Day", "Hand Deliver", "FedEx", "USPS", "Freight", "Pickup"}
                                       For m As Short = 1 To 10
                                           s.Description(m) = methods(m - 1)
                                       Next
                                   End If
                                   bt.RecordByte(0) = CByte(RecordType)
                               End Sub)
    End Sub

    ' Chart indexes: 1 receivables, 2 sales, 3 freight income, 4 sales tax payable.
    Private Sub WriteChart()
        Dim accounts As String(,) = {{"11000", "Accounts Receivable", "1"}, {"40000", "Sales", "21"}, {"40500", "Freight Income", "21"}, {"23100", "Sales Tax Payable", "10"}}
        Insert(ptf.Chart, 4, Sub(bt, n)
                                 Dim c As New Chart
                                 c.Initialize(bt.ThreadIndex)
                                 c.ClearRecord()
                                 c.AccountID = accounts(n - 1, 0)
                                 c.AccountDescription = accounts(n - 1, 1)
                                 c.AccountType = CShort(accounts(n - 1, 2))
                                 c.Index = n
                             End Sub)
    End Sub

    Private Sub WriteTaxCode()
        Insert(ptf.SalesTaxCode, 2, Sub(bt, n)
                                        Dim s As New SalesTaxCode
                                        s.Initialize(bt.ThreadIndex)
                                        s.ClearRecord()
                                        s.SalesTaxCode = {"AVATAX", "EXEMPT"}(n - 1)
                                        s.Description = {"AvaTax calculated sales tax", "Exempt sales"}(n - 1)
                                        s.Authority(1) = "AVALARA"
                                    End Sub)
        Insert(ptf.TaxAuthority, 1, Sub(bt, n)
                                        Dim t As New TaxAuthority
                                        t.Initialize(bt.ThreadIndex)
                                        t.ClearRecord()
                                        t.ID = "AVALARA"
                                        t.Name = "Avalara AvaTax"
                                        t.AccountIndex = 4
                                    End Sub)
    End Sub

    ' Items: index, ID, description, class (1 stock, 2 description only, 4 service, 0 non-stock).
    Public ReadOnly Items As String(,) = {{"1", "WIDGET-100", "Garden widget", "1"}, {"2", "INSTALL", "Installation service", "4"}, {"3", "NOTE", "Comment line", "2"}, {"4", "CATALOG", "Printed catalog", "0"}}

    Private Sub WriteItems()
        Insert(ptf.LineItem, 4, Sub(bt, n)
                                    Dim l As New LineItems
                                    l.Initialize(bt.ThreadIndex)
                                    l.ClearRecord()
                                    l.Index = CInt(Items(n - 1, 0))
                                    l.ItemID = Items(n - 1, 1)
                                    l.ItemDescription = Items(n - 1, 2)
                                    l.ItemClass = CShort(Items(n - 1, 3))
                                End Sub)
    End Sub

    Private Sub WriteEmployee()
        Insert(ptf.Employee, 1, Sub(bt, n)
                                    Dim e As New Employees
                                    e.Initialize(bt.ThreadIndex)
                                    e.ClearRecord()
                                    e.EmployeeID = "JMORALES"
                                    e.Name = "Jordan Morales"
                                    e.Index = 1
                                    e.SalesRep = True
                                End Sub)
    End Sub

    ' Customers: index, ID, name, resale number, bill-to line, city, state, ZIP; ship-to line, city, state, ZIP.
    Public ReadOnly Customers As String(,) = {
        {"1", "ALPINE", "Alpine Lodge Supply", "", "88 Summit Rd", "Sacramento", "CA", "95814", "500 Ridge Ave", "Irvine", "CA", "92614"},
        {"2", "BAYVIEW", "Bayview Markets", "", "14 Pier St", "Albany", "NY", "12207", "230 Canal St", "New York", "NY", "10013"},
        {"3", "CASCADE", "Cascade Resale Co", "RS-44120", "7 Mill Ln", "Spokane", "WA", "99201", "7 Mill Ln", "Spokane", "WA", "99201"}}

    Private Sub WriteCustomers()
        Insert(ptf.Customer, 3, Sub(bt, n)
                                    Dim c As New Customers
                                    c.Initialize(bt.ThreadIndex)
                                    c.ClearRecord()
                                    c.Index = CInt(Customers(n - 1, 0))
                                    c.CustomerID = Customers(n - 1, 1)
                                    c.CustomerBillToName = Customers(n - 1, 2)
                                    c.ResaleNumber = Customers(n - 1, 3)
                                    c.GUID = bt.NewGUID
                                End Sub)
        Insert(ptf.Address, 6, Sub(bt, n)
                                   Dim a As New Addresses
                                   Dim row As Integer = (n - 1) \ 2, ShipTo As Integer = (n - 1) Mod 2
                                   a.Initialize(bt.ThreadIndex)
                                   a.ClearRecord()
                                   a.AddressRecordNumber = n
                                   a.CustomerRecordNumber = CInt(Customers(row, 0))
                                   a.AddressTypeNumber = ShipTo
                                   a.AddressTypeDesc = If(ShipTo = 0, "Bill To", "Ship To 1")
                                   a.Name = Customers(row, 2)
                                   a.AddressLine1 = Customers(row, 4 + ShipTo * 4)
                                   a.City = Customers(row, 5 + ShipTo * 4)
                                   a.State = Customers(row, 6 + ShipTo * 4)
                                   a.ZIP = Customers(row, 7 + ShipTo * 4)
                                   a.Country = "USA"
                                   a.TaxCode = "AVATAX"
                               End Sub)
    End Sub

    Public ReadOnly Vendors As String(,) = {
        {"1", "GREENLEAF", "Greenleaf Growers", "410 Orchard Rd", "Portland", "OR", "97205"},
        {"2", "NORTHSTAR", "Northstar Tools", "9 Foundry St", "Boise", "ID", "83702"}}

    Private Sub WriteVendors()
        Insert(ptf.Vendor, 2, Sub(bt, n)
                                  Dim v As New Vendors
                                  v.Initialize(bt.ThreadIndex)
                                  v.ClearRecord()
                                  v.VendorIndex = CInt(Vendors(n - 1, 0))
                                  v.VendorID = Vendors(n - 1, 1)
                                  v.VendorName = Vendors(n - 1, 2)
                              End Sub)
        Insert(ptf.Address, 2, Sub(bt, n)
                                   Dim a As New Addresses
                                   a.Initialize(bt.ThreadIndex)
                                   a.ClearRecord()
                                   a.AddressRecordNumber = 100 + n
                                   a.VendorRecordNumber = CInt(Vendors(n - 1, 0))
                                   a.AddressTypeDesc = "Remit To"
                                   a.Name = Vendors(n - 1, 2)
                                   a.AddressLine1 = Vendors(n - 1, 3)
                                   a.City = Vendors(n - 1, 4)
                                   a.State = Vendors(n - 1, 5)
                                   a.ZIP = Vendors(n - 1, 6)
                                   a.Country = "USA"
                               End Sub)
    End Sub

    ' Transactions: NRecord, journal, JournalEx, reference, customer row, posted; then item lines
    ' (item index, quantity, unit price) and freight.
    Private Class Trx
        Public NRecord As Integer, Journal As Short, JournalEx As Short, Reference As String, Customer As Integer
        Public Lines As Double(,), Freight As Double
    End Class

    Private Sub WriteTransactions()
        Dim list As New List(Of Trx) From {
            New Trx With {.NRecord = 1, .Journal = 3, .JournalEx = 8, .Reference = "1001", .Customer = 0, .Lines = {{1, 4, 25}, {2, 1, 80}}, .Freight = 12.5},
            New Trx With {.NRecord = 2, .Journal = 3, .JournalEx = 8, .Reference = "1002", .Customer = 1, .Lines = {{1, 10, 25}, {4, 2, 7.5}}, .Freight = 20},
            New Trx With {.NRecord = 3, .Journal = 3, .JournalEx = 9, .Reference = "CM1001", .Customer = 0, .Lines = {{1, -1, 25}}, .Freight = 0},
            New Trx With {.NRecord = 4, .Journal = 12, .JournalEx = 21, .Reference = "Q-2001", .Customer = 2, .Lines = {{1, 3, 25}, {2, 1, 80}}, .Freight = 5},
            New Trx With {.NRecord = 5, .Journal = 11, .JournalEx = 19, .Reference = "SO-3001", .Customer = 1, .Lines = {{4, 5, 7.5}}, .Freight = 8}}
        For Each t As Trx In list
            WriteTransaction(t)
        Next
    End Sub

    Private Sub WriteTransaction(ByVal t As Trx)
        Dim net As Double = t.Freight
        For l As Integer = 0 To t.Lines.GetLength(0) - 1
            net += t.Lines(l, 1) * t.Lines(l, 2)
        Next
        Dim row As Integer = t.Customer
        Insert(ptf.JrnlHdr, 1, Sub(bt, n)
                                   Dim h As New JrnlHdr
                                   h.Initialize(bt.ThreadIndex)
                                   h.ClearRecord()
                                   h.NRecord = t.NRecord
                                   h.JournalID = t.Journal
                                   h.JournalEx = t.JournalEx
                                   h.Period = CurrentPeriod()
                                   h.TrxDate = Today
                                   h.Reference = t.Reference
                                   h.IDNumber = CInt(Customers(row, 0))
                                   h.Description = Customers(row, 2)
                                   h.Amount = net
                                   h.SalesTaxCode = "AVATAX"
                                   h.Posted = (t.Journal = 3)
                                   h.SalesRepIndex = 1
                                   h.ShipVia = "UPS Ground"
                                   h.PurchaseOrderNumber = "PO-" & t.NRecord
                                   h.CustomerInvoiceNo = t.Reference
                                   h.Name = Customers(row, 2)
                                   h.Address1 = Customers(row, 4)
                                   h.City = Customers(row, 5)
                                   h.State = Customers(row, 6)
                                   h.Zipcode = Customers(row, 7)
                                   h.Country = "USA"
                                   h.ShipToName = Customers(row, 2)
                                   h.ShipToAddress1 = Customers(row, 8)
                                   h.ShipToCity = Customers(row, 9)
                                   h.ShipToState = Customers(row, 10)
                                   h.ShipToZipcode = Customers(row, 11)
                                   h.ShipToCountry = "USA"
                                   h.GUID = bt.NewGUID
                                   h.Timestamp = h.NewTimestamp()
                               End Sub)
        ' Rows: the summary (line 0, receivables), the item lines, freight, then the AVATAX tax row.
        Dim itemLines As Integer = t.Lines.GetLength(0)
        Insert(ptf.JrnlRow, itemLines + 3, Sub(bt, n)
                                               Dim r As New JrnlRow
                                               r.Initialize(bt.ThreadIndex)
                                               r.ClearRecord()
                                               r.NRecord = t.NRecord
                                               r.LineNo = CShort(n - 1)
                                               r.JournalID = t.Journal
                                               r.TrxDate = Today
                                               r.CustomerIndex = CInt(Customers(row, 0))
                                               r.InvoiceNumber = t.Reference
                                               r.GUID = bt.NewGUID
                                               If n = 1 Then
                                                   r.TrxType = 0 : r.AccountIndex = 1 : r.Amount = net
                                                   r.Description = Customers(row, 2)
                                               ElseIf n <= itemLines + 1 Then
                                                   Dim item As Integer = CInt(t.Lines(n - 2, 0))
                                                   r.TrxType = 0 : r.AccountIndex = 2
                                                   r.ItemIndex = item
                                                   r.Quantity = t.Lines(n - 2, 1)
                                                   r.UnitPrice = t.Lines(n - 2, 2)
                                                   r.Amount = -t.Lines(n - 2, 1) * t.Lines(n - 2, 2)
                                                   r.Description = Items(item - 1, 2)
                                               ElseIf n = itemLines + 2 Then
                                                   r.TrxType = 6 : r.AccountIndex = 3 : r.Amount = -t.Freight
                                                   r.Description = "Freight"
                                               Else
                                                   r.TrxType = 5 : r.AccountIndex = 4 : r.Amount = 0
                                                   r.Description = "AVATAX sales tax"
                                                   r.TaxCode = "AVATAX"
                                               End If
                                           End Sub)
    End Sub

    ''' <summary>
    ''' Lists the company under the registry's Open History, as the host program does for a company
    ''' it has opened.
    ''' </summary>
    Public Sub Register(ByVal CompanyFolder As String)
        Using history = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Peachtree\Peachtree Accounting\2014\Open History")
            For Each name As String In history.GetValueNames
                If CStr(history.GetValue(name)) = CompanyFolder Then Exit Sub
            Next
            history.SetValue("Company" & (history.GetValueNames.Length + 1), CompanyFolder)
        End Using
    End Sub

End Module
End Namespace
