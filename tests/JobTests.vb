Imports Avalara.AvaTax.Adapter.TaxService

' One test a job, from the main window as a user drives it, on the sample company.
Public Class JobTests
    Inherits ProgramTest

    ''' <summary>
    ''' Builds a fresh configuration form through the base class's Open, with Main as the second
    ''' argument, so each test that edits settings starts from newly loaded controls rather than a
    ''' form left over from another test.
    ''' </summary>
    Private Function Configuration() As formConfiguration
        Return Open(New formConfiguration, Main)
    End Function

    ''' <summary>
    ''' Marks the first row whose first column equals Text as selected and returns it. First throws
    ''' InvalidOperationException when no row matches, so a missing code fails the test at this
    ''' point instead of at a later assertion.
    ''' </summary>
    Private Shared Function Pick(ByVal List As ListView, ByVal Text As String) As ListViewItem
        Dim Item As ListViewItem = List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = Text)
        Item.Selected = True
        Return Item
    End Function

    <Fact>
    Public Sub StartShowsTheLicenceMessageAndAsksForACompanyWhenNoneIsSelected()
        ' Zero lookup records and an empty company name are written to the settings file before
        ' the main form is built, which puts the form into its state with no company.
        gblNumberOfCompanyLookupRecords = 0
        gblSage50CompanyName = ""
        XmlFunctions.UpdateXmlGeneralData()
        Dim Started As New formMain
        ' The message is checked right after construction, so it must be raised while formMain is
        ' being built.
        Assert.Contains("Could not connect to PawCom2 library for accessing Sage50 data", Messages)
        Assert.Equal("Click Configuration on the menu bar to select company.", Started.lblSage50Company.Text)
        ' Without a selected company the journal transaction button stays disabled.
        Assert.False(Started.ButtonSelectJournalTransaction.Enabled)
        Started.Dispose()
    End Sub

    <Fact>
    Public Sub SelectCompanyFindsTheCompanyInTheOpenHistoryAndMakesItsFiles()
        ' Registers the sample company so the database picker has a row whose second column is the
        ' company folder.
        SampleCompany.SampleCompany.Register(Company)
        ' Both handlers are prepared before the Select Company click that needs them, in the order
        ' the dialogs come up: Find on the company dialog, then the picker, where the matching
        ' folder row is selected and the dialog is left with Exit.
        Expect(Of AvaTax_for_Peachtree.frmSelectCompany)(Sub(f) f.btnFind.PerformClick())
        Expect(Of AvaTax_for_Peachtree.frmSelectPeachtreeDatabase)(Sub(f)
                                                                      f.lvPreviousCompanies.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = Company).Selected = True
                                                                      f.btnExit.PerformClick()
                                                                  End Sub)
        Dim Config As formConfiguration = Configuration()
        Config.PTButtonSelectCompany.PerformClick()
        Assert.Equal(Company, Config.PTLabelCompanyPath.Text)
        Assert.Equal("Cedar Ridge Outfitters", Config.PTLabelCompanyName.Text)
        Assert.Equal("Premium 2014", Config.PTLabelVersion.Text)
        ' The typed code reaches gblSage50CompanyCode only through OK, and OK also writes the
        ' three list files into the company folder that the loop checks.
        Config.PTextboxCompanyCode.Text = "CEDARRIDGE"
        Config.buttonOK.PerformClick()
        Assert.Equal("CEDARRIDGE", gblSage50CompanyCode)
        For Each Name As String In {"AvaTaxShipOptions.xml", "AvaTaxItemTaxCodes.xml", "AvaTaxCustomerEntityUseCodes.xml"}
            Assert.True(File.Exists(Path.Combine(Company, Name)), Name)
        Next
    End Sub

    <Fact>
    Public Sub TestConnectionFillsTheLabelsOrShowsWhatIsMissing()
        Dim Config As formConfiguration = Configuration()
        Config.TabControl1.SelectedTab = Config.TabPageConn
        ' Clear and then Edit empty and unlock the connection fields, so no licence key saved by
        ' an earlier test can make the first attempt succeed.
        Config.ConnButtonClear.PerformClick()
        Config.ConnButtonEdit.PerformClick()
        ' With only the account filled in, the test reports the missing licence and leaves the
        ' service version label empty.
        Config.ConnTextboxAccount.Text = "1100000001"
        Config.ConnButtonTestConnection.PerformClick()
        Assert.Contains("The request has no License: set it under Configuration > Connection.", Messages)
        Assert.Equal("", Config.ConnLabelAvaTaxServiceVersion.Text)

        ' Once a key is given the connection succeeds, the version label is filled and the key box
        ' is locked.
        Config.ConnTextboxKey.Text = "TESTLICENSE"
        Config.ConnButtonTestConnection.PerformClick()
        Assert.Equal("AvaTax stand-in 1.0", Config.ConnLabelAvaTaxServiceVersion.Text)
        Assert.False(Config.ConnTextboxKey.Enabled)

        ' A failed test after a good one leaves the fields open for correction.
        Config.ConnButtonEdit.PerformClick()
        ' Edit unlocks the fields again, and the empty key makes this attempt fail.
        Config.ConnTextboxKey.Text = ""
        Config.ConnButtonTestConnection.PerformClick()
        Assert.True(Config.ConnTextboxKey.Enabled)
    End Sub

    <Fact>
    Public Sub TaxCodesComeFromTheAccountServiceAndAreGivenToItemsAndShipMethods()
        ' The account service knows the company by the code Configuration gave it.
        gblCompanyLookup(0).CompanyCode = "CEDARRIDGE"
        ' The lookup entry's company code is saved to the general settings so the account service
        ' call below is made for that code.
        XmlFunctions.UpdateXmlGeneralData()
        ' A list file without its count: the company's copy is written again from the Data_Path
        ' copy, and a Data_Path copy without one is read as an empty list.
        Dim DataCopy As String = Path.Combine(CStr(GetType(XmlFunctions).GetMethod("Data_Path", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)), "AvaTaxTaxCodes.xml")
        Dim Head As String = "<?xml version=""1.0""?><AvaTaxTaxCodes><NumberOfTaxCodeRecords>"
        Dim NoCount As String = Head & "</NumberOfTaxCodeRecords></AvaTaxTaxCodes>"
        ' The Data_Path copy holds one record, P0000000, with its count of 1, while the company
        ' copy written next has an empty count element.
        File.WriteAllText(DataCopy, Head & "1</NumberOfTaxCodeRecords><TaxCodeRecord><TaxCode>P0000000</TaxCode></TaxCodeRecord></AvaTaxTaxCodes>")
        File.WriteAllText(Path.Combine(Company, "AvaTaxTaxCodes.xml"), NoCount)
        ' The read takes the record from the Data_Path copy and rewrites the company copy, which
        ' afterwards carries the count 1.
        XmlFunctions.ReadXMLTaxCodes()
        Assert.Equal("P0000000", gblAvaTaxTaxCodes(0).TaxCode)
        Assert.Contains("<NumberOfTaxCodeRecords>1<", File.ReadAllText(Path.Combine(Company, "AvaTaxTaxCodes.xml")))
        ' Second case: with the company copy gone and a Data_Path copy whose count is empty, the
        ' read yields zero records and shows no message.
        File.Delete(Path.Combine(Company, "AvaTaxTaxCodes.xml"))
        File.WriteAllText(DataCopy, NoCount)
        XmlFunctions.ReadXMLTaxCodes()
        ' The Data_Path copy is removed before the assertions, so a failing assertion does not
        ' leave it behind for other tests.
        File.Delete(DataCopy)
        Assert.Equal(0, gblNumberOfAvaTaxTaxCodeRecords)
        Assert.Empty(Messages)

        Dim Config As formConfiguration = Configuration()
        Config.TabControl1.SelectedTab = Config.TabPageTaxCodes
        ' Updating from the account service replaces the list; nine codes are expected for the
        ' sample account.
        Config.btnUpdateTaxCodes.PerformClick()
        Assert.Equal(9, gblNumberOfAvaTaxTaxCodeRecords)
        ' Synchronizing fills the item list from the company data, and WIDGET-100 must be in it
        ' for the assignment below.
        Config.buttonTaxCodeSynchronize.PerformClick()
        Assert.Contains("WIDGET-100", Config.lvItemCodes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

        ' The handler for the tax-code dialog is prepared before the click that opens it; it picks
        ' P0000000 and confirms with OK.
        Expect(Of frmItemTaxCode)(Sub(f)
                                      Pick(f.lvItemTaxCode, "P0000000")
                                      f.buttonOK.PerformClick()
                                  End Sub)
        Pick(Config.lvItemCodes, "WIDGET-100")
        ' The click handler is private, so it is raised through Invoke with the list as sender; it
        ' works on the selected row, and the chosen code ends up in gblItemTaxCodes.
        Invoke(Config, "lvItemCodes_Click", Config.lvItemCodes, EventArgs.Empty)
        Assert.Equal("P0000000", gblItemTaxCodes.First(Function(t) t.ItemID = "WIDGET-100").TaxCode)

        Expect(Of frmShipOption)(Sub(f)
                                     Pick(f.lvShipOption, "FR020100")
                                     f.buttonOK.PerformClick()
                                 End Sub)
        Pick(Config.lvShipOptions, "UPS Ground")
        Invoke(Config, "lvShipOptions_Click", Config.lvShipOptions, EventArgs.Empty)
        ' UPS Ground is entry 3 of gblShipOptions; entry 6 still holds FR, which shows that only
        ' the selected ship method changed.
        Assert.Equal("FR020100", gblShipOptions(3).TaxCode)
        Assert.Equal("FR", gblShipOptions(6).TaxCode)

        ' The sample invoices ship UPS Ground: their freight line is sent with its code.
        Config.buttonOK.PerformClick()
        ' Only invoice 1001 is selected before Compute Taxes, so just that document is sent.
        SelectTransactions(Function(i) i.SubItems(2).Text = "1001")
        Main.buttonComputeTaxes.PerformClick()
        ' The document code is the customer ID, a colon and the reference; setting it directly
        ' chooses which document the history form loads.
        gblSelectedDocumentCode = "ALPINE:1001"
        Dim Sent As String = Nothing
        Expect(Of formGetTaxHistory)(Sub(f)
                                         ' Row 2 of the history lines is the freight line, and its
                                         ' third column is the tax code that was sent.
                                         Sent = f.lvLines.Items(2).SubItems(2).Text
                                         f.Close()
                                     End Sub)
        Invoke(Main, "buttonGetTaxHistory_Click", Main, EventArgs.Empty)
        Assert.Equal("FR020100", Sent)
    End Sub

    <Fact>
    Public Sub EntityUseCodesAreGivenToTheSynchronizedCustomers()
        Dim Config As formConfiguration = Configuration()
        Config.TabControl1.SelectedTab = Config.TabPageCustomers
        ' Synchronizing loads the three customers of the sample company.
        Config.buttonCustomerSynchronize.PerformClick()
        Assert.Equal(3, gblNumberOfCustomerRecords)
        Expect(Of frmCustomerEntityUseCode)(Sub(f)
                                                Pick(f.lvEntityUseCode, "G")
                                                f.buttonOK.PerformClick()
                                            End Sub)
        Pick(Config.lvCustomers, "BAYVIEW")
        ' As with the item list, the private click handler is invoked directly; it opens the
        ' entity-use dialog, whose prepared handler picks G for BAYVIEW.
        Invoke(Config, "lvCustomers_Click", Config.lvCustomers, EventArgs.Empty)
        Assert.Equal("G", gblCustomers.First(Function(c) c.CustomerID = "BAYVIEW").EntityUseCode)
    End Sub

    <Fact>
    Public Sub OptionsAreKeptInTheSettingsAndTheAdapterConfig()
        Dim Config As formConfiguration = Configuration()
        Config.TabControl1.SelectedTab = Config.TabPageOptions
        ' The tab's Enter and Leave handlers are raised by hand around the edits, since the form
        ' is never shown and no focus change would raise them.
        Invoke(Config, "TabPageOptions_Enter", Config.TabPageOptions, EventArgs.Empty)
        Config.tbRequestTimeout.Text = "45"
        Invoke(Config, "tbRequestTimeout_Leave", Config.tbRequestTimeout, EventArgs.Empty)
        ' Flipping the flag makes the saved value differ from the one in memory, so the read-back
        ' can only match if it came from the file.
        Config.cbLogMessages.Checked = Not gblLogMessages
        Dim Wanted As Boolean = Config.cbLogMessages.Checked
        Invoke(Config, "TabPageOptions_Leave", Config.TabPageOptions, EventArgs.Empty)
        Config.buttonOK.PerformClick()

        ' Each global is set to a different value before its read, so a passing assertion proves
        ' the timeout came from the general settings file and the log flag from the adapter config
        ' file.
        gblAvaTaxRequestTimeout = 0
        XmlFunctions.ReadXMLGeneralData()
        Assert.Equal(45S, gblAvaTaxRequestTimeout)
        gblLogMessages = Not Wanted
        XmlFunctions.ReadXMLAvalaraConfigFile()
        Assert.Equal(Wanted, gblLogMessages)
    End Sub

    <Fact>
    Public Sub SelectTransactionsListsTheCompanysAvataxSalesDocumentsAndFillsTheMainList()
        ' Open files are counted first, so the assertion shows that listing closes every file it
        ' opens.
        Dim OpenFiles As Integer = ThreadArray.Count(Function(p) p.IsOpen)
        ' With the This Month range, the five sample documents of the current month are listed.
        My.MySettings.Default.DefaultTransactionDateRange = "This Month"
        SelectTransactions()
        Assert.Equal(OpenFiles, ThreadArray.Count(Function(p) p.IsOpen))
        Assert.Equal(5, gblNTransactions)
        Assert.True(Main.GroupBoxTransaction.Visible)
        Assert.Equal("Sales Invoice", Row("1001").Text)
        ' 192.50 is the invoice amount before any tax is computed, and the document still has
        ' status New.
        Assert.Equal("192.50", Row("1001").SubItems(4).Text)
        Assert.Equal("New", Row("1001").SubItems(6).Text)
    End Sub

    <Fact>
    Public Sub ComputeTaxesWritesEachTaxIntoTheCompanyData()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        ' StartsWith is used because the message can carry more text after the count.
        Assert.Contains(Messages, Function(m) m.StartsWith("5 AvaTax transactions processed successfully."))
        ' Invoice 1001 ships to California: (100 + 80) x 7.25 %; freight is not taxed there.
        Assert.Equal("13.05", Row("1001").SubItems(5).Text)
        Assert.Equal("Saved", Row("1001").SubItems(6).Text)
        ' The journal's tax row holds the tax negated, -13.05.
        Assert.Equal(-13.05, TaxRow(1), 2)
        ' The header amount grows by the tax: 192.50 + 13.05 = 205.55.
        Assert.Equal(205.55, HeaderAmount(1), 2)
    End Sub

    <Fact>
    Public Sub CommitCommitsTheComputedInvoices()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        ' All five are computed first, then only 1002 is selected, so the commit message counts
        ' one.
        SelectTransactions(Function(i) i.SubItems(2).Text = "1002")
        Main.buttonCommitTax.PerformClick()
        Assert.Contains("1 AvaTax transactions committed successfully.", Messages)
        Assert.Equal("Committed", Row("1002").SubItems(6).Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesACommittedDocumentFromTheService()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        Main.buttonCommitTax.PerformClick()
        ' With gblDevelopmentMode left on, cancel deletes the document and the row returns to New;
        ' turning the flag off gives the void path instead.
        Main.buttonCancelTax.PerformClick()
        Assert.Equal("New", Row("1001").SubItems(6).Text)
        ' Listed again, the invoice has no document on the service any more.
        SelectTransactions()
        ' An empty Status2 means the service no longer has a document for 1001.
        Assert.Equal("", gblTransactions.First(Function(t) t.Reference = "1001").Status2)
    End Sub

    ''' <summary>Show Detail on the listed document Reference: Get Tax, OK (update), Close.</summary>
    Private Function GetTaxInShowDetail(ByVal Reference As String) As formGetTaxResult
        ' Three handlers are prepared in the order their dialogs appear: the first formGetTax run
        ' calls Get Tax, the result form is captured and confirmed with OK, and the second
        ' formGetTax run closes the form.
        SelectTransactions(Function(i) i.SubItems(2).Text = Reference)
        Dim Shown As formGetTaxResult = Nothing
        Expect(Of formGetTax)(Sub(f) Invoke(f, "buttonGetTax_Click", f, EventArgs.Empty))
        Expect(Of formGetTaxResult)(Sub(f)
                                        Shown = f
                                        f.buttonOK.PerformClick()
                                    End Sub)
        Expect(Of formGetTax)(Sub(f) f.Close())
        ' This click starts the whole chain; the captured result form is returned so its labels
        ' can be checked after it has closed.
        Main.buttonGetTax.PerformClick()
        Return Shown
    End Function

    <Fact>
    Public Sub ShowDetailGetsTheTaxAndWritesTheChangeToTheCompanyData()
        Dim Shown As formGetTaxResult = GetTaxInShowDetail("1002")
        ' New York taxes everything shipped there, freight too: 285.00 x 8.5 %.
        Assert.Equal("24.23", Shown.labelTotalTax.Text)
        Assert.Equal(-24.23, TaxRow(2), 2)
        Assert.Equal(309.23, HeaderAmount(2), 2)
        Assert.Equal("24.23", Row("1002").SubItems(5).Text)
        Assert.Equal("309.23", Row("1002").SubItems(4).Text)

        ' A credit memo linked to no invoice is sent with its own date.
        Assert.Equal(Today.ToShortDateString, GetTaxInShowDetail("CM1001").labelDocDate.Text)
    End Sub

    <Fact>
    Public Sub TaxHistoryListsTheCompanysDocumentsOnTheService()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        Dim Listed As String() = Nothing
        Expect(Of formReconcileTaxHistory)(Sub(f)
                                               f.buttonReconcile.PerformClick()
                                               ' Each row is flattened to document code, status and
                                               ' tax so the whole list compares as strings.
                                               Listed = f.lvDocuments.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(3).Text & " " & i.SubItems(5).Text).ToArray
                                               f.Close()
                                           End Sub)
        Main.buttonReconcileTaxHistory.PerformClick()
        ' Ordering by length and then text gives a fixed order whatever order the service returns;
        ' the credit memo carries a negative tax.
        Assert.Equal(New String() {"ALPINE:1001 Saved 13.05", "BAYVIEW:1002 Saved 24.23", "ALPINE:CM1001 Saved -1.81"}, Listed.OrderBy(Function(s) s.Length).ThenBy(Function(s) s).ToArray)
    End Sub

    <Fact>
    Public Sub GetTaxHistoryShowsTheStoredDocument()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        gblSelectedDocumentCode = "BAYVIEW:1002"
        Dim Shown As formGetTaxHistory = Nothing
        Expect(Of formGetTaxHistory)(Sub(f)
                                         Shown = f
                                         f.Close()
                                     End Sub)
        Invoke(Main, "buttonGetTaxHistory_Click", Main, EventArgs.Empty)
        Assert.Equal("BAYVIEW:1002", Shown.labelDocCode.Text)
        Assert.Equal("Saved", Shown.labelDocStatus.Text)
        Assert.Equal(3, Shown.lvLines.Items.Count)
    End Sub

    <Fact>
    Public Sub SetCustomerTaxCodesChangesTheCheckedAddresses()
        Expect(Of frmSetTaxcodes)(Sub(f)
                                      ' The ship-to row is found by customer and by the address
                                      ' name in column 4, then checked and given EXEMPT.
                                      Dim ShipTo As ListViewItem = f.lvTaxCodes.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "BAYVIEW" AndAlso i.SubItems(4).Text = "Ship To 1")
                                      ShipTo.Checked = True
                                      f.cbTaxCodes.Text = "EXEMPT"
                                      f.btnChangeTaxCodes.PerformClick()
                                      f.Close()
                                  End Sub)
        Main.SetTaxCodesToolStripMenuItem.PerformClick()
        ' BAYVIEW's addresses are records 3 (bill-to) and 4 (ship-to).
        Dim a As New Addresses
        ' The bill-to record is read first and must still hold AVATAX, which proves only the
        ' checked address changed; btGetNext moves on to the ship-to record.
        Dim bt As Btrieve = Read(ptf.Address, a, 0, 3)
        Assert.Equal("AVATAX", a.TaxCode)
        bt.btGetNext(0)
        Assert.Equal("EXEMPT", a.TaxCode)
        bt.btClose()
    End Sub
End Class
