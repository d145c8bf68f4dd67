' Presents a dialog for picking a company database. It first lists companies recorded in per-user
' registry open histories and in p*.ini files under the Windows folder. It can then crawl every
' ready fixed drive for folders holding the expected data files. Each candidate is opened through
' PawCom2.Btrieve to read its company name, then shown with its path, version text and the general
' file's last write time. The chosen row is copied into global company name, path and version
' variables; the drive crawl runs on the UI thread, kept responsive by Application.DoEvents, with
' StopSearch and the exit button caption as a shared stop signal.
Imports System.IO
Imports Microsoft.Win32

Namespace AvaTax_for_Sage50
Class frmSelectPeachtreeDatabase
    ''' <summary>
    ''' Header currently marked with a "&gt; " or "&lt; " prefix; its caption loses those two
    ''' characters before another column is marked, so only one header carries a marker at a time.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Reset to "FileList:" at the start of each crawl, then gains one CRLF-separated line for each
    ''' folder recognised as a company.
    ''' </summary>
    Private m_FileList As String
    ''' <summary>
    ''' Paths already listed when a crawl starts, stored at indexes 1 to m_NPaths (index 0 stays
    ''' empty), so WorkWithFilesInDir can skip those folders instead of adding duplicate rows.
    ''' </summary>
    Private m_Paths() As String
    Private m_NPaths As Short
    ''' <summary>
    ''' Count of companies added by the drive crawl; while it is above zero, ButtonsState(True)
    ''' keeps the search button disabled so a second crawl cannot re-add the same folders.
    ''' </summary>
    Private m_AdditionalCount As Short
    Private m_BackupCount As Short
    ''' <summary>
    ''' Polled between folders and between files by the recursive crawl; the Stop search click and
    ''' form closing set it so the recursion unwinds at its next check.
    ''' </summary>
    Private StopSearch As Boolean
    ''' <summary>
    ''' Supplies the file names (CompanyInformation, General) appended to a company folder to build
    ''' full data file paths.
    ''' </summary>
    Dim ptf As New PawCom2.PublicDefinitions.ptf

    Private Sub btnAdditionalCompanies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdditionalCompanies.Click
        Cursor.Current = Cursors.WaitCursor
        FindAdditionalCompanies()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Disabling always applies; enabling is overridden once a crawl has found anything, e.g.
    ''' ButtonsState(True) with m_AdditionalCount = 2 leaves the search button disabled.
    ''' </summary>
    Private Sub ButtonsState(ByVal State As Boolean)
        If State = True And m_AdditionalCount > 0 Then
            btnAdditionalCompanies.Enabled = False
        Else
            btnAdditionalCompanies.Enabled = State
        End If
    End Sub

    ''' <summary>
    ''' One button serves two roles: while a crawl runs its caption is "Stop search" and a click
    ''' only raises StopSearch; otherwise it commits the selection and closes with OK.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        If btnExit.Text = "Stop search" Then
            StopSearch = True
            btnExit.Text = "OK"
            ' This handler runs nested inside a DoEvents call made by the crawl, so DoEvents here
            ' lets the caption repaint before control returns to the crawl loop, which then sees
            ' StopSearch.
            Application.DoEvents()
        Else
            UpdateSelectedCompany()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Walks every ready fixed drive for company folders not yet listed, adding each hit to the
    ''' list view as it is found; returns once all drives are walked or StopSearch is raised.
    ''' </summary>
    Private Sub FindAdditionalCompanies()
        Dim drive As IO.DriveInfo
        Dim drivestring As String
        Dim diCurrentDir As DirectoryInfo
        Dim Flavor, AVersion As String
        Dim i As Integer
        Cursor = Cursors.WaitCursor
        m_AdditionalCount = 0
        ButtonsState(False)
        m_FileList = "FileList:"
        btnExit.Text = "Stop search"
        StopSearch = False
        ' Snapshot of the rows before crawling. ReDim takes an upper bound, so the array gets
        ' m_NPaths + 1 slots and filling starts at 1 to match the 1-based loop in
        ' WorkWithFilesInDir.
        m_NPaths = lvPreviousCompanies.Items.Count
        ReDim m_Paths(m_NPaths)
        i = 0
        For Each listviewrow As ListViewItem In lvPreviousCompanies.Items
            i = i + 1
            ' SubItems(1) is the Path column created in LoadPreviouslyOpenedCompanies.
            m_Paths(i) = listviewrow.SubItems(1).Text
        Next listviewrow
        Cursor = Cursors.WaitCursor

        For Each drive In IO.DriveInfo.GetDrives
            If drive.IsReady = True And drive.DriveType = IO.DriveType.Fixed Then 'Only for ready fixed discs
                drivestring = drive.Name
                diCurrentDir = New DirectoryInfo(drivestring)
                ' Recursive walk from the drive root; checking StopSearch after each drive means a
                ' stop also skips the remaining drives.
                WorkWithDirectory(diCurrentDir)
                If StopSearch = True Then
                    Exit For
                End If
            End If
        Next
        ToolStripStatusLabel1.Text = ""
        Cursor = Cursors.Default
        ButtonsState(True)
        ' After a stopped crawl the search button is re-enabled even if ButtonsState kept it off,
        ' and StopSearch is cleared so a later crawl can run.
        If StopSearch = True Then
            btnAdditionalCompanies.Enabled = True
            StopSearch = False
        End If
        Cursor = Cursors.Default
        ' Restoring the caption to "OK" is what lets btnCancel_Click act again and makes btnExit
        ' confirm instead of stop.
        btnExit.Text = "OK"
    End Sub

    ''' <summary>
    ''' Raising StopSearch lets a crawl still running inside DoEvents unwind; the current selection
    ''' is written to the globals on every close, Cancel included.
    ''' </summary>
    Private Sub FormSelectPeachtreeDatabase_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        StopSearch = True
        UpdateSelectedCompany()
    End Sub

    ''' <summary>
    ''' Resets the cancelled flag and counters, then fills the list from the registry and ini files
    ''' before showing the form.
    ''' </summary>
    Private Sub FormSelectPeachtreeDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        m_AdditionalCount = 0
        StopSearch = False
        lblAdditional.Text = ""
        lblPrevious.Text = ""
        MinimizeBox = False
        gblSelectCompanyCancelled = False
        ButtonsState(False)
        LoadPreviouslyOpenedCompanies()
        ButtonsState(True)
        Show()
        Cursor.Current = Cursors.Default
    End Sub

    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' A single click already copies the row into the globals, so however the form later closes,
    ''' the last clicked row is reflected.
    ''' </summary>
    Private Sub lvPreviousCompanies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPreviousCompanies.Click
        UpdateSelectedCompany()
    End Sub

    ''' <summary>
    ''' A repeat click on the marked column flips the order, and any other column starts ascending.
    ''' Example: clicking Company twice shows "&gt; Company", then "&lt; Company" with rows
    ''' descending.
    ''' </summary>
    Private Sub lvPreviousCompanies_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvPreviousCompanies.ColumnClick
        Dim new_sorting_column As ColumnHeader
        Dim sort_order As System.Windows.Forms.SortOrder

        Cursor = Cursors.WaitCursor

        new_sorting_column = lvPreviousCompanies.Columns(e.Column)

        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If

            ' Strips the two-character marker from the old header before the new one is marked;
            ' every marked caption starts with "> " or "< ", so Substring(2) restores the plain
            ' text.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' ListViewComparer receives the column index and order; assigning it and calling Sort
        ' reorders the rows.
        lvPreviousCompanies.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)

        lvPreviousCompanies.Sort()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Double-click commits the row and closes without setting DialogResult explicitly.
    ''' </summary>
    Private Sub lvPreviousCompanies_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPreviousCompanies.DoubleClick
        UpdateSelectedCompany()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds columns and rows from three sources in turn: HKCU Software\Peachtree\Peachtree*
    ''' keys, the Software\Peachtree\Version tree with one extra key level, and up to ten Company
    ''' entries in each p*.ini under the Windows folder. A folder is listed only when its company
    ''' information file opens with a zero return.
    ''' </summary>
    Private Sub LoadPreviouslyOpenedCompanies()
        Dim pos As Short
        Cursor = Cursors.WaitCursor
        ToolStripStatusLabel1.Text = "Finding previously opened companies."
        ' count tracks the index of the last row added (starting at -1 so the first row is 0). pos
        ' holds the row to preselect: the one matching gblCompanyPath when that is set, otherwise
        ' the one with the newest general file write time.
        pos = -1
        Dim count As Short = -1
        Dim lastaccess As New Date()
        ' Baseline older than any real write time, so the first listed company becomes the first
        ' newest candidate.
        lastaccess = #1/1/1900#
        With lvPreviousCompanies
            ' Clear also removes the columns, which are re-added at indexes 0 to 3; other methods
            ' read SubItems(1) for the path and SubItems(2) for the version by these positions.
            .Clear()
            .Columns.Add("Company", 215, HorizontalAlignment.Left)
            .Columns.Add("Path", 315, HorizontalAlignment.Left)
            .Columns.Add("Peachtree Version", 130, HorizontalAlignment.Left)
            .Columns.Add("Last Access", 104, HorizontalAlignment.Right)
        End With
        Dim FolderPath As String

        ' Open the "Software\Peachtree" folder (HKEY_CURRENT_USER).
        Dim rkLocalMachinePervasive As RegistryKey
        rkLocalMachinePervasive = Registry.CurrentUser.OpenSubKey("Software\Peachtree", False)
        If rkLocalMachinePervasive IsNot Nothing Then
            Dim asFolderNames() As String = rkLocalMachinePervasive.GetSubKeyNames()
            Dim foldername As String
            Dim path As String
            Dim folder As String
            For Each foldername In asFolderNames
                ' Only subkeys whose first nine characters are "Peachtree" are scanned here, e.g.
                ' "Peachtree Accounting". A key named "Version" is shorter than nine characters
                ' and reaches the ElseIf below instead.
                If foldername.Length >= 9 Then
                    Dim path1 As String = foldername.Substring(0, 9)
                    If path1 = "Peachtree" Then
                        ' Open each "Software\Peachtree\..." folder (HKEY_CURRENT_USER).
                        Dim versionKey As RegistryKey
                        ' Any exception here silently abandons the rest of this product key, and
                        ' the scan moves on to the next subkey.
                        Try
                            versionKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree\" + foldername, False)
                            If versionKey IsNot Nothing Then
                                Dim asSubFolderNames() As String = versionKey.GetSubKeyNames()
                                For Each folder In asSubFolderNames
                                    ' Open each "Software\Peachtree\...\subfolder\Open History" folder.
                                    Dim DBPath As RegistryKey
                                    DBPath = Registry.CurrentUser.OpenSubKey("Software\Peachtree\" + foldername + "\" + folder + "\Open History", False)
                                    If DBPath IsNot Nothing Then
                                        ' Retrieve each Peachtree database path from the registry.
                                        Dim asPath() As String = DBPath.GetValueNames()
                                        For Each path In asPath

                                            Dim pBtrieve As New PawCom2.Btrieve
                                            Dim pcomp As New PawCom2.CompanyInformation
                                            FolderPath = DBPath.GetValue(path).ToString

                                            'this is for entries that have a particle path rather than full path, they'll error with an exception here
                                            Try
                                                ' FileInfo.FullName resolves a relative path against
                                                ' the current directory. If the constructor throws,
                                                ' Exit For abandons all remaining values of this
                                                ' Open History key, not just this one.
                                                Dim sFileInfo As New System.IO.FileInfo(FolderPath)
                                                FolderPath = sFileInfo.FullName
                                            Catch Ex As Exception
                                                Exit For
                                            End Try

                                            ' A zero return from btOpen is treated as success, and
                                            ' only then is the company name read and a row added;
                                            ' btClose runs after either outcome.
                                            If pBtrieve.btOpen((FolderPath & "\" & ptf.CompanyInformation).ToString, 0) = 0 Then
                                                pcomp.Initialize(pBtrieve.ThreadIndex())
                                                count = count + 1
                                                path = foldername
                                                pBtrieve.btStepFirst(0)
                                                If path.Substring(0, 9) = "Peachtree" Then
                                                    path = path.Substring(10)
                                                End If

                                                Dim version As String = ""
                                                Dim donotcare As Double
                                                ' VersionInfo fills version by reference; the
                                                ' numeric output is discarded.
                                                VersionInfo(FolderPath, version, donotcare)

                                                ' Last Access shows the general file's
                                                ' LastWriteTime, not the time the company was last
                                                ' opened.
                                                Dim FInfo As New FileInfo(FolderPath & "\" & ptf.General)

                                                Dim itm As ListViewItem
                                                itm = New ListViewItem(pcomp.CompanyName)

                                                itm.SubItems.Add(FolderPath)
                                                itm.SubItems.Add(version)

                                                Dim la As Date
                                                la = FInfo.LastWriteTime
                                                ' With no current company, the newest write time
                                                ' wins. Otherwise the row whose path matches
                                                ' gblCompanyPath, ignoring case, is chosen, so a
                                                ' later duplicate of the same path overrides an
                                                ' earlier one.
                                                If gblCompanyPath = "" Then
                                                    If la > lastaccess Then
                                                        pos = count
                                                        lastaccess = la
                                                    End If
                                                Else
                                                    If gblCompanyPath.ToUpper = (FolderPath.ToUpper) Then pos = count
                                                End If
                                                ' Stored as text, so sorting the column with the
                                                ' comparer follows this month-first string form
                                                ' unless ListViewComparer parses it.
                                                itm.SubItems.Add(la.ToString("MM/dd/yy HH:mm:ss"))
                                                lvPreviousCompanies.Items.Add(itm)
                                            End If
                                            pBtrieve.btClose()
                                            pBtrieve = Nothing
                                            pcomp = Nothing
                                        Next path
                                        DBPath.Close()
                                    End If
                                Next folder
                                versionKey.Close()
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf foldername = "Version" Then
                    ' Mirrors the branch above one level deeper: Version\<sub>\Open History holds
                    ' further subkeys, and each of their values is a company path.
                    Dim versionKey As RegistryKey
                    Dim versionKeyPath As String
                    Try
                        versionKeyPath = "Software\Peachtree\Version"
                        versionKey = Registry.CurrentUser.OpenSubKey(versionKeyPath, False)
                        If versionKey IsNot Nothing Then
                            Dim asSubFolderNames() As String = versionKey.GetSubKeyNames()
                            For Each folder In asSubFolderNames
                                ' Open each "Software\Peachtree\Version\subfolder\Open History" folder.
                                Dim DBPath As RegistryKey
                                path = "Software\Peachtree\Version\" + folder + "\Open History"
                                DBPath = Registry.CurrentUser.OpenSubKey(path, False)
                                If DBPath IsNot Nothing Then
                                    Dim asVersionFolder() As String = DBPath.GetSubKeyNames()
                                    ' Open History is closed once its child names are read; DBPath
                                    ' is then reused for each child key and closed after that
                                    ' child's values are read.
                                    DBPath.Close()
                                    For Each VersionPath As String In asVersionFolder
                                        path = "Software\Peachtree\Version\" + folder + "\Open History\" + VersionPath
                                        DBPath = Registry.CurrentUser.OpenSubKey(path, False)
                                        If DBPath IsNot Nothing Then
                                            ' Retrieve each Peachtree database path from the registry.
                                            Dim asPath() As String = DBPath.GetValueNames()
                                            For Each path In asPath

                                                Dim pBtrieve As New PawCom2.Btrieve
                                                Dim pcomp As New PawCom2.CompanyInformation
                                                FolderPath = DBPath.GetValue(path).ToString

                                                'if the registry entries are filled with entries that can't be evaluated like "<whatever." then we should just assume starting with version "<whatever." that everythign following is crap and to give up on it...I don't trust them otherwise.
                                                Try
                                                    ' As above, a path FileInfo rejects ends the scan of
                                                    ' this child key's remaining values.
                                                    Dim sFileInfo As New System.IO.FileInfo(FolderPath)
                                                    FolderPath = sFileInfo.FullName
                                                Catch Ex As Exception
                                                    Exit For
                                                End Try

                                                If pBtrieve.btOpen((FolderPath & "\" & ptf.CompanyInformation).ToString, 0) = 0 Then
                                                    pcomp.Initialize(pBtrieve.ThreadIndex())
                                                    count = count + 1
                                                    pBtrieve.btStepFirst(0)

                                                    Dim version As String = ""
                                                    Dim donotcare As Double
                                                    VersionInfo(FolderPath, version, donotcare)

                                                    Dim FInfo As New FileInfo(FolderPath & "\" & ptf.General)

                                                    Dim itm As ListViewItem
                                                    itm = New ListViewItem(pcomp.CompanyName)

                                                    itm.SubItems.Add(FolderPath)
                                                    itm.SubItems.Add(version)

                                                    Dim la As Date
                                                    la = FInfo.LastWriteTime
                                                    If gblCompanyPath = "" Then
                                                        If la > lastaccess Then
                                                            pos = count
                                                            lastaccess = la
                                                        End If
                                                    Else
                                                        If gblCompanyPath.ToUpper = (FolderPath.ToUpper) Then pos = count
                                                    End If
                                                    itm.SubItems.Add(la.ToString("MM/dd/yy HH:mm:ss"))
                                                    lvPreviousCompanies.Items.Add(itm)
                                                End If
                                                pBtrieve.btClose()
                                                pBtrieve = Nothing
                                                pcomp = Nothing
                                            Next path
                                            DBPath.Close()
                                        End If
                                    Next VersionPath
                                End If
                            Next folder
                            versionKey.Close()
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next foldername
            rkLocalMachinePervasive.Close()

            ' FirstAccounting
            Dim sPath, sCompanyPath As String
            ' Reads Company0 through Company9 from each p*.ini in the Windows folder, stopping at
            ' the first blank entry. This runs only when the Software\Peachtree key exists,
            ' because it sits inside that If.
            For Each sFile As String In Directory.GetFiles(Environment.GetEnvironmentVariable("windir"), "p*.ini")
                Dim ini As New IniFile(sFile)

                ' Go through the MRU list of companies
                For i As Integer = 0 To 9
                    sPath = ini.GetString("Open History", "Company" & i, "")

                    If sPath = "" Then
                        ' Blank path.  We reached the end of the list.
                        Exit For
                    End If

                    Dim PTSQL As New PawCom2.Btrieve
                    Dim pcomp As New PawCom2.CompanyInformation
                    ' Unlike registry entries, these paths are not normalised through FileInfo, so
                    ' matching gblCompanyPath needs the same text apart from case.
                    If PTSQL.btOpen((sPath & "\" & ptf.CompanyInformation), 0) = 0 Then
                        pcomp.Initialize(PTSQL.ThreadIndex())
                        count = count + 1
                        PTSQL.btStepFirst(0)
                        Dim version As String = ""
                        Dim donotcare As Double
                        VersionInfo(sPath, version, donotcare)
                        Dim itm As New ListViewItem(pcomp.CompanyName)
                        itm.SubItems.Add(sPath)
                        itm.SubItems.Add(version)
                        Dim FInfo As New FileInfo(sPath & "\" & ptf.General)

                        Dim la As Date
                        la = FInfo.LastWriteTime
                        If gblCompanyPath = "" Then
                            If la > lastaccess Then
                                pos = count
                                lastaccess = la
                            End If
                        Else
                            If gblCompanyPath.ToUpper = (sPath.ToUpper) Then pos = count
                        End If
                        itm.SubItems.Add(la.ToString("MM/dd/yy HH:mm:ss"))

                        lvPreviousCompanies.Items.Add(itm)
                    End If
                    PTSQL.btClose()
                    PTSQL = Nothing
                    pcomp = Nothing
                Next
            Next

        End If

        ToolStripStatusLabel1.Text = ""
        With lvPreviousCompanies
            ' With a preselected row, selecting it and focusing the list brings it into view; with
            ' no rows pos stays -1 and nothing is selected.
            If pos >= 0 Then
                .Items(pos).Selected = True
                .Items(pos).EnsureVisible()
                .Select()
            End If
            Dim itemcount As Integer = .Items.Count

            If itemcount = 1 Then
                lblPrevious.Text = " 1 previously opened company found."
            Else
                lblPrevious.Text = " " + itemcount.ToString + " previously opened companies found."
            End If
        End With
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a display label from a short product code or full product name plus a version suffix.
    ''' Example: ("PCW", "15") gives "Complete 2008 (V15)" because 15 - 7 = 8, and ("PAW", "12")
    ''' gives "Accounting V12". Unknown flavors keep their own text, and CInt throws on a
    ''' non-numeric Version.
    ''' </summary>
    Private Function PeachtreeFlavorDescription(ByVal Flavor As String, ByVal Version As String) As String
        Dim Result As String
        Dim AVersion As String
        AVersion = Version
        If CInt(AVersion) < 13 Then
            AVersion = " V" + AVersion
        ElseIf CInt(AVersion) < 17 Then
            AVersion = " 200" + (CSng(Version) - 7).ToString + " (V" + AVersion + ")"
        Else
            AVersion = " 20 " + CStr(CSng(Version) - 7) + " (V" + AVersion + ")"
        End If
        Select Case Flavor
            Case "PFA", "Sage 50 First Accounting"
                Result = "First Accounting" + AVersion
            Case "PAW", "Sage 50 Accounting"
                Result = "Accounting" + AVersion
            Case "PCW", "Sage 50 Complete Accounting"
                Result = "Complete" + AVersion
            Case "PPA", "Sage 50 Premium Accounting"
                Result = "Premium" + AVersion
            Case "PPAD", "Sage 50 Premium Accounting For Distribution"
                Result = "Distribution" + AVersion
            Case "PPAM", "Sage 50 Premium Accounting for Manufacturing"
                Result = "Manufacturing" + AVersion
            Case "PPAC", "Sage 50 Premium Accounting for Construction"
                Result = "Construction" + AVersion
            Case "PPAN", "Sage 50 Premium Accounting for Nonprofits"
                Result = "Nonprofit" + AVersion
            Case "PPAA", "Sage 50 Premium Accounting Accountants' Edition"
                Result = "Accountants'" + AVersion
            Case "PTX", "Sage 50 Quantum"
                Result = "Quantum" + AVersion
            Case "PTXA", "Sage 50 Quantum Accountants' Edition"
                Result = "Quantum-Accountants'" + AVersion
            Case "PPAAT", "Sage 50 Premium Accounting Trial Version"
                Result = "Premium Trial" + AVersion
            Case "PTXT", "Sage 50 Quantum Trial Version"
                Result = "Quantum Trial" + AVersion
            Case Else
                Result = Flavor + AVersion
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Copies only the first selected row into the globals and derives PTVersion from that folder's
    ''' company information file; with nothing selected the globals keep their earlier values.
    ''' </summary>
    Private Sub UpdateSelectedCompany()
        Dim itm As ListViewItem
        For Each itm In lvPreviousCompanies.SelectedItems
            gblCompanyName = itm.Text
            gblCompanyPath = itm.SubItems(1).Text
            gblCompanyVersion = itm.SubItems(2).Text
            PTVersion = PeachtreeVersion(gblCompanyPath + "\" + ptf.CompanyInformation)
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Depth-first: this folder's files are checked before its subfolders. Exceptions from
    ''' GetDirectories or from a subtree are caught and only their number kept, so one unreadable
    ''' folder does not end the walk.
    ''' </summary>
    Private Sub WorkWithDirectory(ByVal aDir As DirectoryInfo)
        Dim ErrNum As Integer
        WorkWithFilesInDir(aDir)
        If Not StopSearch Then
            Try
                Dim diSubDir As DirectoryInfo
                For Each diSubDir In aDir.GetDirectories
                    If StopSearch Then
                        Exit Sub
                    Else
                        Try
                            WorkWithDirectory(diSubDir)
                        Catch ex As Exception
                            ErrNum = Err.Number
                        End Try
                    End If
                Next
            Catch ex As Exception
                ErrNum = Err.Number
            End Try
        End If
    End Sub

#Region "Working With Files"

    ''' <summary>
    ''' A folder counts as a company when it holds a non-empty COMPANY.DAT, a non-empty GENERAL.DAT
    ''' and a VERSION.TXT; the count reaching 3 ends the file loop early. Folders already listed are
    ''' skipped before any file is read.
    ''' </summary>
    Private Sub WorkWithFilesInDir(ByVal aDir As DirectoryInfo)
        Try
            Dim path As String = ""
            Dim count As Short = 0

            path = aDir.FullName

            Dim i As Integer
            For i = 1 To m_NPaths
                ' Case-insensitive, so C:\Data and c:\data are treated as the same folder.
                If m_Paths(i).ToUpper = path.ToUpper Then
                    Return
                End If
            Next i


            ToolStripStatusLabel1.Text = "Searching " + path
            ' DoEvents keeps the window painting and lets a Stop search click raise StopSearch
            ' during the long crawl.
            Application.DoEvents()

            Dim fi As FileInfo
            For Each fi In aDir.GetFiles

                If StopSearch Then
                    Exit Sub
                Else
                    Try
                        ' The length test routes names cheaply: the three data file names are
                        ' eleven characters long and the lock file name ten.
                        If Len(fi.Name) >= 11 Then
                            If fi.Name.ToUpper() = "COMPANY.DAT" Then
                                If Not fi.Length = 0 Then
                                    count = count + 1
                                End If
                            ElseIf fi.Name.ToUpper() = "GENERAL.DAT" Then
                                If Not fi.Length = 0 Then
                                    count = count + 1
                                End If
                            ElseIf fi.Name.ToUpper() = "VERSION.TXT" Then
                                count = count + 1
                            End If
                        ElseIf Len(fi.Name) = 10 Then
                            ' Files with this name met during the crawl are deleted; a failed
                            ' delete only shows a message and the scan goes on.
                            If fi.Name.ToUpper() = "~PVSW~.LOC" Then
                                Try
                                    fi.Delete()
                                Catch ex As Exception
                                    MsgBox("File ~PVSW~.LOC found in " + aDir.FullName + " but could not be deleted.")
                                End Try
                            End If
                        End If


                        If count = 3 Then
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' A company row is added only if its company information file also opens with a zero
            ' return; the folder is appended to m_FileList either way.
            If count = 3 Then
                ' Found a Peachtree company
                Dim version As String = ""
                Dim pBtrieve As New PawCom2.Btrieve
                Dim pcomp As New PawCom2.CompanyInformation
                If pBtrieve.btOpen((path + "\" + ptf.CompanyInformation), 0) = 0 Then
                    pcomp.Initialize(pBtrieve.ThreadIndex())
                    pBtrieve.btStepFirst(0)
                    VersionInfo(path, version, 0.0R)

                    Dim FInfo As New FileInfo(path + "\" & ptf.General)
                    Dim itm As New ListViewItem(pcomp.CompanyName)
                    itm.SubItems.Add(path)
                    itm.SubItems.Add(version)
                    With itm
                        ' Crawl results are drawn blue on light yellow to set them apart from
                        ' history entries.
                        .ForeColor = Color.Blue
                        .BackColor = Color.LightYellow
                        Dim la As Date
                        la = FInfo.LastWriteTime
                        .SubItems.Add(la.ToString("MM/dd/yy HH:mm:ss"))
                        lvPreviousCompanies.Items.Add(itm)
                    End With
                    m_AdditionalCount = m_AdditionalCount + 1
                    With lvPreviousCompanies
                        ' Focusing and scrolling to each new row shows progress as the crawl finds
                        ' companies.
                        itm.Focused = True
                        itm.EnsureVisible()
                        .Select()


                        If m_AdditionalCount = 1 Then
                            lblAdditional.Text = " 1 additional company found."
                        Else
                            lblAdditional.Text = " " + (m_AdditionalCount).ToString + " additional companies found."
                        End If
                    End With
                End If
                Application.DoEvents()
                pBtrieve.btClose()

                pBtrieve = Nothing
                pcomp = Nothing
                m_FileList = m_FileList + vbCrLf + path
            End If
            Return

        Catch ex As Exception
            If Err.Number = 5 Then
                ' ignore access denied errors
                Return
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Cancel acts only when no crawl is running (caption "OK"). It sets gblSelectCompanyCancelled
    ''' before closing, and FormClosing still copies the selection into the globals.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If btnExit.Text = "OK" Then
            gblSelectCompanyCancelled = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub


End Class
End Namespace
