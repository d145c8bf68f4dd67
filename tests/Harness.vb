Imports System.Reflection

''' <summary>
''' Drives the program's dialogs as a user would. A WinForms timer ticks inside every modal loop the
''' program opens: it records and closes message boxes, and answers each expected dialog, in order,
''' with the test's action. A dialog nobody expects is closed after a few seconds and recorded.
''' </summary>
Friend Module Harness
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Expected As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly FirstSeen As New Dictionary(Of Form, Date)
    Friend ReadOnly Mine As New HashSet(Of Form)
    <ThreadStatic> Private Ticker As Timer

    Friend Sub Expect(Of T As Form)(ByVal Answer As Action(Of T))
        Expected.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) Answer(DirectCast(f, T))))
    End Sub

    ''' <summary>Shows a form the test drives itself.</summary>
    Friend Function Open(Of T As Form)(ByVal f As T, Optional ByVal Owner As Form = Nothing) As T
        Start()
        Mine.Add(f)
        If Owner IsNot Nothing Then f.Owner = Owner
        f.Show()
        Return f
    End Function

    Friend Sub Start()
        If Ticker IsNot Nothing Then Exit Sub
        Ticker = New Timer With {.Interval = 40}
        AddHandler Ticker.Tick, AddressOf Tick
        Ticker.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.Close()
            ElseIf Expected.Count > 0 AndAlso Expected.Peek.Key Is f.GetType AndAlso f.Visible AndAlso Settled(f) Then
                ' Answered from the message queue, not inside the tick: a timer does not tick
                ' again while its handler runs, so a dialog the answer opens would wait forever.
                Dim Answer As Action(Of Form) = Expected.Dequeue().Value
                Dim Target As Form = f
                f.BeginInvoke(New MethodInvoker(Sub() Answer(Target)))
            ElseIf f.Visible AndAlso f.Modal AndAlso Not Mine.Contains(f) Then
                If Not FirstSeen.ContainsKey(f) Then FirstSeen(f) = Now
                If Now - FirstSeen(f) > TimeSpan.FromSeconds(5) Then
                    Messages.Add("unexpected dialog " & f.GetType.Name)
                    f.Close()
                End If
            End If
        Next
    End Sub

    ''' <summary>A dialog is answered once it has been on screen a moment, so its buttons respond.</summary>
    Private Function Settled(ByVal f As Form) As Boolean
        If Not FirstSeen.ContainsKey(f) Then FirstSeen(f) = Now
        Return Now - FirstSeen(f) > TimeSpan.FromMilliseconds(200)
    End Function

    ''' <summary>Lets the timer run until no expected dialog is left.</summary>
    Friend Sub Pump()
        Dim Until As Date = Now.AddSeconds(10)
        Application.DoEvents()
        While Expected.Count > 0 AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Application.DoEvents()
    End Sub

    Friend Sub Reset()
        Messages.Clear()
        Expected.Clear()
        For Each f As Form In Mine
            If Not f.IsDisposed Then f.Dispose()
        Next
        Mine.Clear()
    End Sub

    Friend Function Invoke(ByVal Target As Object, ByVal Name As String, ParamArray Args As Object()) As Object
        Return Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).Invoke(Target, Args)
    End Function
End Module

''' <summary>
''' A sample company in a temporary folder, selected as Configuration selects one, with the
''' connection set and the main window open as the program starts it.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable
    Protected ReadOnly ptf As New PublicDefinitions.ptf
    Protected ReadOnly Company As String = Path.Combine(SupportTests.TempFolder(), "Cedar")
    Protected ReadOnly Main As formMain

    Protected Sub New()
        Harness.Reset()
        Harness.Start()
        SampleCompany.SampleCompany.Create(Company)
        gblSage50CompanyPath = Company
        gblSage50CompanyName = SampleCompany.SampleCompany.CompanyName
        gblSage50CompanyCode = "T" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
        gblAvalaraURL = "http://localhost/avatax/"
        gblAvalaraAccount = "1100000001"
        gblAvalaraKey = "TESTLICENSE"
        gblAvalaraUsername = "tester"
        gblAvalaraPassword = "secret"
        PTVersion = PeachtreeVersion(Company & "\" & ptf.CompanyInformation)
        ' The settings file holds this company, selected, as Configuration leaves it.
        gblNumberOfCompanyLookupRecords = 1
        ReDim gblCompanyLookup(0)
        gblCompanyLookup(0).CompanyPath = Company
        gblCompanyLookup(0).CompanyName = gblSage50CompanyName
        gblCompanyLookup(0).CompanyCode = gblSage50CompanyCode
        gblCompanyLookup(0).CompanyVersion = "Premium 2014"
        gblCompanyLookup(0).Selected = True
        gblCompanyLookup(0).LastTimestamp = #1/1/1940#
        gblAutoUpdate = False
        gblNTransactions = 0
        For i As Integer = 0 To 9
            gblShipOptions(i).TaxCode = ""
        Next
        XmlFunctions.UpdateXmlGeneralData()
        ' The company's own lists, as the program loads them once a company is selected.
        XmlFunctions.ReadXMLShipOptions()
        XmlFunctions.ReadXMLTaxCodes()
        XmlFunctions.ReadXMLItemTaxCodes()
        XmlFunctions.ReadXMLCustomerEntityUseCodes()
        ' The running main window is the default instance, as the program's modules call it.
        Main = My.MyProject.Forms.formMain
        If Not Main.Visible Then Main.Show()
        Invoke(Main, "formMain_Load", Main, EventArgs.Empty)
        Mine.Add(Main)
        Messages.Clear()
    End Sub

    ''' <summary>Opens Select Journal Transaction(s), selects the rows for which Pick is true, and clicks OK.</summary>
    Protected Sub SelectTransactions(Optional ByVal Pick As Func(Of ListViewItem, Boolean) = Nothing)
        Harness.Expect(Of frmSelectTransaction)(Sub(f)
                                                    For Each Item As ListViewItem In f.lvTransactions.Items
                                                        Item.Selected = (Pick Is Nothing OrElse Pick(Item))
                                                    Next
                                                    f.ButtonOK.PerformClick()
                                                End Sub)
        Main.ButtonSelectJournalTransaction.PerformClick()
    End Sub

    Protected Function Row(ByVal Reference As String) As ListViewItem
        Return Main.lvTransactions.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = Reference)
    End Function

    ''' <summary>
    ''' Opens a company file with Record bound to it, positioned on the record whose key KeyNumber
    ''' starts with the Int32 Key; the caller changes it (btUpdate) or reads on, then closes.
    ''' </summary>
    Protected Function Read(ByVal Name As String, ByVal Record As Object, ByVal KeyNumber As Short, ByVal Key As Integer) As Btrieve
        Dim bt As New Btrieve
        bt.btOpen(Company & "\" & Name, 0)
        Record.Initialize(bt.ThreadIndex)
        bt.SetKeyInt32(Key, 0)
        bt.btGetGreaterThanOrEqual(KeyNumber)
        Return bt
    End Function

    ''' <summary>The AVATAX tax row of a header, as the program finds it (key 0 from its NRecord).</summary>
    Protected Function TaxRow(ByVal NRecord As Integer) As Double
        Dim r As New JrnlRow
        Dim bt As Btrieve = Read(ptf.JrnlRow, r, 0, NRecord)
        TaxRow = Double.NaN
        Do While r.NRecord = NRecord
            If r.TrxType = 5 Then TaxRow = r.Amount
            If bt.btGetNext(0) <> 0 Then Exit Do
        Loop
        bt.btClose()
    End Function

    Protected Function HeaderAmount(ByVal NRecord As Integer) As Double
        Dim h As New JrnlHdr
        Read(ptf.JrnlHdr, h, 1, NRecord).btClose()
        Return h.Amount
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Pump()
        Harness.Reset()
    End Sub
End Class
