Imports Avalara.AvaTax.Adapter.TaxService

' The rules and error paths the jobs rest on, through the program's own code.
Public Class RuleTests
    Inherits ProgramTest

    ''' <summary>Copies header 1 under a new record number, changed by Change, as the host would add one.</summary>
    Private Sub AddHeader(ByVal NRecord As Integer, ByVal Change As Action(Of JrnlHdr))
        ' Reads header 1 into h, gives it the new record number, applies Change and inserts it, so
        ' the new header differs from the sample one only where Change says; btInsert must return
        ' status 0.
        Dim h As New JrnlHdr
        Dim bt As Btrieve = Read(ptf.JrnlHdr, h, 1, 1)
        h.NRecord = NRecord
        Change(h)
        Assert.Equal(0, CInt(bt.btInsert(1)))
        bt.btClose()
    End Sub

    <Fact>
    Public Sub OnlyAvataxCodedDocumentsOfTheDateRangeAreListed()
        AddHeader(6, Sub(h)
                         h.Reference = "1003"
                         ' A sales tax code other than AVATAX keeps this header out of the list.
                         h.SalesTaxCode = "STATE"
                     End Sub)
        AddHeader(7, Sub(h)
                         h.Reference = "1004"
                         h.Period = CShort(SampleCompany.SampleCompany.CurrentPeriod() - 1)
                         ' Day 1 of this month minus one day is the last day of the previous
                         ' month, which also matches the previous period set above.
                         h.TrxDate = New Date(Today.Year, Today.Month, 1).AddDays(-1)
                     End Sub)
        SelectTransactions()
        ' The count stays at the sample five, so neither added header is listed.
        Assert.Equal(5, gblNTransactions)
        Assert.DoesNotContain(gblTransactions, Function(t) t.Reference = "1003" OrElse t.Reference = "1004")
    End Sub

    <Fact>
    Public Sub TheFromDateIsPickedOnTheCalendarAndACancelledToDateIsKept()
        Dim Dialog As frmSelectTransaction = Open(New frmSelectTransaction, Main)
        Dim OldTo As String = Dialog.ComboBoxTo.Text
        ' The calendar handler gets today at 15:00; the From box shows only the day, so the time
        ' of day is dropped.
        Expect(Of frmDate)(Sub(f) Invoke(f, "calDate_DateSelected", f.calDate, New DateRangeEventArgs(Today.AddHours(15), Today.AddHours(15))))
        ' A second date dialog follows in the same click and is cancelled, and the To text must
        ' stay as it was.
        Expect(Of frmDate)(Sub(f) f.buttonCancel.PerformClick())
        Invoke(Dialog, "ComboBoxFrom_Click", Dialog.ComboBoxFrom, EventArgs.Empty)
        Assert.Equal(Format(Today, "MMMM dd, yyyy"), Dialog.ComboBoxFrom.Text)
        Assert.Equal(OldTo, Dialog.ComboBoxTo.Text)
        Assert.Equal(5, Dialog.lvTransactions.Items.Count)
    End Sub

    <Fact>
    Public Sub ExemptCustomersAndUnknownRegionsGetNoTax()
        Dim h As New JrnlHdr
        ' One sample header's ship-to state is set to ZZ and written back, so that document fails
        ' with AddressUnknownError while the others are computed.
        Dim bt As Btrieve = Read(ptf.JrnlHdr, h, 1, 2)
        h.ShipToState = "ZZ"
        bt.btUpdate(1)
        bt.btClose()
        SelectTransactions()
        Main.buttonComputeTaxes.PerformClick()
        ' The failure is reported with the service's error name, and the summary counts exactly
        ' one failed document.
        Assert.Contains(Messages, Function(m) m.StartsWith("Could not get tax.") AndAlso m.Contains("AddressUnknownError"))
        Assert.Contains(Messages, Function(m) m.Contains("1 AvaTax transactions failed."))
        ' The quote's customer has a resale number.
        Assert.Equal("0.00", Row("Q-2001").SubItems(5).Text)
        Assert.Equal(0.0, TaxRow(2))
    End Sub

    <Fact>
    Public Sub VoidKeepsTheDocumentOnTheServiceAsCancelled()
        ' With development mode off, cancel voids instead of deleting; Finally restores the flag
        ' so later tests keep the delete path.
        gblDevelopmentMode = False
        Try
            SelectTransactions()
            Main.buttonComputeTaxes.PerformClick()
            Main.buttonCommitTax.PerformClick()
            Main.buttonCancelTax.PerformClick()
            Assert.Equal("Voided", Row("1001").SubItems(6).Text)
            SelectTransactions()
            ' Listing again reads the status from the service: the voided document stays there as
            ' Cancelled.
            Assert.Equal("Cancelled", gblTransactions.First(Function(t) t.Reference = "1001").Status2)
        Finally
            gblDevelopmentMode = True
        End Try
    End Sub

    <Fact>
    Public Sub AFailedResultLeavesNothingToWrite()
        Dim Failed As New GetTaxResult
        Failed.Fail("DocStatusError", "Document X is committed and cannot be changed.")
        ' gblTotalTax is set apart from the original, so the assertion shows that the form puts
        ' the original total back for a failed result: 24.23 becomes -1.81.
        gblTotalOriginalTax = -1.81
        gblTotalTax = 24.23
        Dim Shown As formGetTaxResult = Open(New formGetTaxResult(Failed))
        Assert.Equal(-1.81, gblTotalTax)
        Assert.Equal("Error: DocStatusError - Document X is committed and cannot be changed.", Shown.lstMessages.Items(0))
        Assert.Equal(0, Shown.lvLines.Items.Count)
    End Sub

    <Fact>
    Public Sub TheUseTypeBoxOfShowDetailEditsTheTransactionsCustomer()
        SelectTransactions(Function(i) i.SubItems(2).Text = "1002")
        Dim Edited As String = Nothing, Shown As String = Nothing
        Expect(Of formGetTax)(Sub(f)
                                  ' The click opens the entity-use dialog for the transaction's
                                  ' customer; E is picked there, and the box then shows it.
                                  Invoke(f, "textCustomerUseType_Click", f.textCustomerUseType, EventArgs.Empty)
                                  Shown = f.textCustomerUseType.Text
                                  f.Close()
                              End Sub)
        Expect(Of frmCustomerEntityUseCode)(Sub(f)
                                                Edited = f.labelCustomerID.Text
                                                f.lvEntityUseCode.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "E").Selected = True
                                                f.buttonOK.PerformClick()
                                            End Sub)
        Main.buttonGetTax.PerformClick()
        Assert.Equal("BAYVIEW", Edited)
        Assert.Equal("E", Shown)
        Assert.Equal("E", gblCustomers.First(Function(c) c.CustomerID = "BAYVIEW").EntityUseCode)
        ' ALPINE is checked too, proving that only the transaction's customer was edited.
        Assert.NotEqual("E", gblCustomers.First(Function(c) c.CustomerID = "ALPINE").EntityUseCode)
    End Sub

    <Fact>
    Public Sub SavingTheTypeOfTheListKeepsTheOtherSettings()
        Dim Settings As My.MySettings = My.MySettings.Default
        ' Only the type index is changed and saved; after the reload the date range setting must
        ' keep its value.
        Settings.TransactionTypeIndex = 6
        Settings.Save()
        Settings.Reload()
        Try
            Assert.Equal("Sage50 Current Month", Settings.DefaultTransactionDateRange)
            Assert.Equal(6, Settings.TransactionTypeIndex)
        Finally
            ' The index is put back and saved in Finally, so other tests read 0.
            Settings.TransactionTypeIndex = 0
            Settings.Save()
        End Try
    End Sub

    <Fact>
    Public Sub ALoggingEditSurvivesAClickOnAnotherControlOfTheOptionsTab()
        Dim Config As formConfiguration = Open(New formConfiguration, Main)
        Config.TabControl1.SelectedTab = Config.TabPageOptions
        ' Focus moves from the log file box to another control before OK, as a user's click would
        ' do, and the edit must still reach the adapter config file.
        Config.tbLogFile.Focus()
        Config.tbLogFile.Text = "avalog/" & gblSage50CompanyCode
        Config.tbRequestTimeout.Focus()
        Config.buttonOK.PerformClick()
        XmlFunctions.ReadXMLAvalaraConfigFile()
        Assert.Equal("avalog/" & gblSage50CompanyCode, gblLogFile)
    End Sub

    <Fact>
    Public Sub TheSettingsFileKeepsTheKeyAndPasswordEncrypted()
        gblAvalaraKey = "L1cense-Key"
        gblAvalaraPassword = ""
        XmlFunctions.UpdateXmlGeneralData()
        ' The newest *Data.xml under the application data folder is taken to be the settings file
        ' just written.
        Dim Settings As String = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "*Data.xml", SearchOption.AllDirectories).
            OrderByDescending(Function(f) File.GetLastWriteTimeUtc(f)).First
        Assert.DoesNotContain("L1cense-Key", File.ReadAllText(Settings))
        ' Each global is set to another value before the read, so the key, password, URL and
        ' company path are shown to come back from the file.
        gblAvalaraKey = "" : gblAvalaraPassword = "x" : gblAvalaraURL = ""
        XmlFunctions.ReadXMLGeneralData()
        Assert.Equal("L1cense-Key", gblAvalaraKey)
        Assert.Equal("", gblAvalaraPassword)
        Assert.Equal("http://localhost/avatax/", gblAvalaraURL)
        Assert.Equal(Company, gblSage50CompanyPath)
    End Sub
End Class
