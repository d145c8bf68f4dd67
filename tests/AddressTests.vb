' The address validation forms that Configuration's Address Validation tab opens.
Public Class AddressTests
    Inherits ProgramTest

    ''' <summary>
    ''' Queues the answer before clicking the button, because the click opens the form of type T
    ''' modally and does not return until the form closes; the harness timer then selects the first
    ''' address, validates it and closes the form. Shown keeps that form so the test can read its
    ''' list after the click returns.
    ''' </summary>
    Private Function ShowForm(Of T As frmPTAddress)(ByVal Button As Func(Of formConfiguration, Button)) As T
        Dim Shown As T = Nothing
        Expect(Of T)(Sub(f)
                         Shown = f
                         f.lvAddresses.Items(0).Selected = True
                         f.buttonValidate.PerformClick()
                         f.Close()
                     End Sub)
        Dim Config As formConfiguration = Open(New formConfiguration, Main)
        Config.TabControl1.SelectedTab = Config.TabPageAddress
        Button(Config).PerformClick()
        Return Shown
    End Function

    ''' <summary>
    ''' Joins every subitem's text with "|", so empty columns show as adjacent bars, as in "1200
    ''' Harbor Way|||Seattle".
    ''' </summary>
    Private Shared Function Cells(ByVal Item As ListViewItem) As String
        Return String.Join("|", Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Function

    <Fact>
    Public Sub TheCompanyAddressIsValidatedWithItsTaxRegion()
        Dim f As frmPTCompanyAddress = ShowForm(Of frmPTCompanyAddress)(Function(c) c.AddressButtonCompany)
        Assert.Equal("Cedar Ridge Outfitters|Company|1200 Harbor Way|||Seattle|WA|98101|USA|", Cells(f.lvAddresses.Items(0)))
        ' The validation result is inserted as the row directly after the address it checked, with
        ' an empty first column.
        Assert.Equal("|Validated|1200 Harbor Way|||Seattle|WA|98101|US|4001", Cells(f.lvAddresses.Items(1)))
    End Sub

    <Fact>
    Public Sub OnlyTheSelectedCustomerAddressIsValidatedAndInUpperCaseWhenAsked()
        ' Upper case applies only to the validated row; the source address in row 0 keeps its own
        ' case.
        gblReturnAddressInUppercase = True
        My.MySettings.Default.ReturnResultsInUpperCase = True
        Try
            Dim f As frmPTCustomerAddress = ShowForm(Of frmPTCustomerAddress)(Function(c) c.AddressButtonCustomer)
            Assert.Equal(7, f.lvAddresses.Items.Count)
            Assert.Equal("ALPINE|Bill To|88 Summit Rd|||Sacramento|CA|95814|USA|", Cells(f.lvAddresses.Items(0)))
            Assert.Equal("|Validated|88 SUMMIT RD|||SACRAMENTO|CA|95814|US|2001", Cells(f.lvAddresses.Items(1)))
            ' Row 2 is the next address in its original form, not a result, which shows that only
            ' the selected address was sent.
            Assert.Equal("ALPINE|Ship To 1|500 Ridge Ave|||Irvine|CA|92614|USA|", Cells(f.lvAddresses.Items(2)))
        Finally
            My.MySettings.Default.ReturnResultsInUpperCase = False
        End Try
    End Sub

    <Fact>
    Public Sub AVendorAddressTheServiceRefusesShowsItsMessage()
        Dim a As New Addresses
        ' Key 0 positioned at 101 lands on the vendor address record; its region is changed and
        ' saved before the form opens, so the service rejects it.
        Dim bt As Btrieve = Read(ptf.Address, a, 0, 101)
        a.State = "ZZ"
        bt.btUpdate(0)
        bt.btClose()
        Dim f As frmPTVendorAddress = ShowForm(Of frmPTVendorAddress)(Function(c) c.AddressButtonVendor)
        Assert.Equal(3, f.lvAddresses.Items.Count)
        Assert.Equal("GREENLEAF|Remit To|410 Orchard Rd|||Portland|ZZ|97205|USA|", Cells(f.lvAddresses.Items(0)))
        ' A refused address puts the service's message in the first address column and leaves the
        ' remaining columns empty.
        Assert.Equal("|Not validated|Region 'ZZ' is not known.|||||||", Cells(f.lvAddresses.Items(1)))
        Assert.Equal(Color.Red, f.lvAddresses.Items(1).ForeColor)
    End Sub
End Class
