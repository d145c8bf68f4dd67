''' <summary>
''' Tests two helpers: Support.VersionInfo, which turns a folder's VERSION.TXT into an edition name
''' and a year, and ListViewComparer, which orders list rows by one column and sort direction. The
''' version tests each work in a fresh temporary folder from TempFolder, so no test sees another's
''' file.
''' </summary>
Public Class SupportTests
    Friend Shared Function TempFolder() As String
        ' A GUID name in N format makes each folder unique, so concurrent or repeated runs never
        ' share files.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub VersionInfoReadsTheEditionAndYearFromVersionTxt()
        Dim dir As String = TempFolder()
        File.WriteAllText(Path.Combine(dir, "VERSION.TXT"), "2403" & vbCrLf)
        Dim flavor As String = Nothing, version As Double
        Support.VersionInfo(dir, flavor, version)
        Assert.Equal(2014.0, version)
        Assert.Equal("Premium 2014", flavor)
    End Sub

    <Fact>
    Public Sub VersionInfoGivesUnknownWithoutTheFile()
        ' version starts at 5, so the assertion shows VersionInfo resets it to 0 when the file is
        ' missing.
        Dim flavor As String = Nothing, version As Double = 5
        Support.VersionInfo(TempFolder(), flavor, version)
        Assert.Equal("<unknown>", flavor)
        Assert.Equal(0.0, version)
    End Sub

    <Fact>
    Public Sub ListViewComparerOrdersDatesByCalendarAndHonoursDescending()
        ' Fixing the culture to en-US keeps the parsing of the date strings the same on any
        ' machine.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Dim a As New ListViewItem(New String() {"x", "12/1/2025"})
        Dim b As New ListViewItem(New String() {"y", "2/1/2026"})
        Dim shortRow As New ListViewItem("z")
        Assert.True(New ListViewComparer(1, SortOrder.Ascending).Compare(a, b) < 0)
        Assert.True(New ListViewComparer(1, SortOrder.Descending).Compare(a, b) > 0)
        ' A row without column 1 sorts before a row that has it.
        Assert.True(New ListViewComparer(1, SortOrder.Ascending).Compare(shortRow, a) < 0)
    End Sub
End Class
