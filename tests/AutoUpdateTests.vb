' Auto Update: formMain's watcher on the company's journal header file.
Public Class AutoUpdateTests
    Inherits ProgramTest

    ''' <summary>Writes invoice 1005 (header 2 and its rows again, under record 8), as the host writes one now.</summary>
    Private Sub WriteInvoice()
        ' Copies header 2 and its rows as record 8. The rows are inserted before the header, so
        ' the journal rows are already in place when the header write triggers the watcher.
        Dim h As New JrnlHdr
        Dim bt As Btrieve = Read(ptf.JrnlHdr, h, 1, 2)
        h.NRecord = 8
        h.Reference = "1005"
        ' Stamped with the current UTC time, which is later than the Since value the tests pass to
        ' Watch, so the invoice counts as new.
        h.Timestamp = Format(Date.UtcNow, "yyyyMMddHHmmss")
        Dim Rows As New Btrieve, r As New JrnlRow
        Rows.btOpen(Company & "\" & ptf.JrnlRow, 0)
        r.Initialize(Rows.ThreadIndex)
        For Line As Short = 0 To 4
            ' Positions key 0 on header 2, line Line (NRecord at offset 0, line number at offset
            ' 4), and loads that row into r. Changing NRecord and inserting adds a copy under
            ' record 8.
            Rows.SetKeyInt32(2, 0)
            Rows.SetKeyInt16(Line, 4)
            Rows.btGetEqual(1)
            r.NRecord = 8
            Rows.btInsert(0)
        Next
        Rows.btClose()
        bt.btInsert(1)
        bt.btClose()
    End Sub

    ''' <summary>
    ''' Saves the flag and the last timestamp to the settings file, then reruns formMain_Load so the
    ''' watcher starts from those settings.
    ''' </summary>
    Private Sub Watch(ByVal AutoUpdate As Boolean, ByVal Since As Date)
        gblAutoUpdate = AutoUpdate
        gblCompanyLookup(0).LastTimestamp = Since
        XmlFunctions.UpdateXmlGeneralData()
        Invoke(Main, "formMain_Load", Main, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Pumps messages so watcher events and the harness timer run on this thread. On timeout it
    ''' returns without failing, and the asserts that follow report the failure.
    ''' </summary>
    Private Sub WaitFor(ByVal Done As Func(Of Boolean), ByVal Seconds As Integer)
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub ANewInvoiceGetsItsTaxAndTheTimestampIsStored()
        Dim Since As Date = Date.UtcNow.AddHours(-1)
        Watch(True, Since)
        ' Configuration shows the option as saved, and closing it leaves the watcher running.
        Dim Shown As Boolean = False
        Expect(Of formConfiguration)(Sub(f)
                                         f.TabControl1.SelectedTab = f.TabPageOptions
                                         ' Called directly to load the saved options into the tab,
                                         ' as entering the tab does.
                                         Invoke(f, "TabPageOptions_Enter", f.TabPageOptions, EventArgs.Empty)
                                         Shown = f.cbAutoUpdate.Checked
                                         f.buttonOK.PerformClick()
                                     End Sub)
        Main.ConfigurationToolStripMenuItem.PerformClick()
        Assert.True(Shown)
        Assert.True(Main.fsw.EnableRaisingEvents)
        WriteInvoice()
        WaitFor(Function() Messages.Count > 0, 20)
        ' Only the text before the first carriage return is compared.
        Assert.Equal("1 AvaTax transactions processed successfully.", Messages(0).Split(ChrW(13))(0))
        Assert.Equal(-24.23, TaxRow(8), 2)
        Assert.Equal("1005", Row("1005").SubItems(2).Text)
        XmlFunctions.ReadXMLGeneralData()
        Assert.True(gblSage50LastTimestamp > Since)
    End Sub

    <Fact>
    Public Sub ANewInvoiceGetsItsTaxWhateverTypeTheListWasLeftOn()
        ' The saved value is reset in Finally so later tests start from the first transaction
        ' type.
        My.MySettings.Default.TransactionTypeIndex = 7
        My.MySettings.Default.Save()
        Try
            Watch(True, Date.UtcNow.AddHours(-1))
            WriteInvoice()
            WaitFor(Function() Messages.Count > 0, 20)
            Assert.Equal(-24.23, TaxRow(8), 2)
        Finally
            My.MySettings.Default.TransactionTypeIndex = 0
            My.MySettings.Default.Save()
        End Try
    End Sub

    <Fact>
    Public Sub WithAutoUpdateOffANewInvoiceIsLeftAlone()
        Watch(False, Date.UtcNow.AddHours(-1))
        WriteInvoice()
        ' A short wait, since no message is expected here.
        WaitFor(Function() Messages.Count > 0, 3)
        Assert.Empty(Messages)
        ' 0.0 rather than NaN shows that the AVATAX row copied from header 2 still has its
        ' original zero amount.
        Assert.Equal(0.0, TaxRow(8))
    End Sub
End Class
