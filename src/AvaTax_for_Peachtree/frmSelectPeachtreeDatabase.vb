' Presents a dialog that lists the accounting application's company data folders and records the
' one the user picks in shared globals. On load, company paths are gathered from open-history
' registry keys and INI files. Each path is opened through Btrieve to read the company name, and
' the current company, or else the one written most recently, is preselected. An optional search
' walks every fixed drive recursively on the UI thread, and Application.DoEvents together with the
' StopSearch flag let the relabelled exit button interrupt it. UpdateSelectedCompany copies the
' choice into gblCompanyName, gblCompanyPath, gblCompanyVersion and PTVersion when an item is
' clicked and when the form closes.
Option Explicit On

Imports System.IO
Imports Microsoft.Win32

Namespace AvaTax_for_Peachtree
Friend Class frmSelectPeachtreeDatabase

    ''' <summary>
    ''' Header that currently carries the '&gt; ' or '&lt; ' sort marker. It is Nothing until the
    ''' first column click, and its text has those two characters stripped before another header
    ''' receives the marker.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Collects the folders found by the disk search, one per CRLF-separated line after the
    ''' 'FileList:' header. It is reset at the start of each search.
    ''' </summary>
    Private m_FileList As String

    ''' <summary>
    ''' Paths already shown in the list when a search starts, stored at indexes 1 to m_NPaths with
    ''' index 0 left empty. WorkWithFilesInDir skips any directory whose full path matches one of
    ''' these, ignoring case.
    ''' </summary>
    Private m_Paths() As String
    Private m_NPaths As Short

    ''' <summary>
    ''' Number of companies added by the disk search. ButtonsState reads it to keep the search
    ''' button disabled once anything has been found.
    ''' </summary>
    Private m_AdditionalCount As Short
    Private m_BackupCount As Short

    ''' <summary>
    ''' Set by the Stop search click or by closing the form. The recursive search checks it between
    ''' directories and files and unwinds when it is True.
    ''' </summary>
    Private StopSearch As Boolean

    ''' <summary>
    ''' Supplies the data file names that are appended to each company folder path when opening or
    ''' dating company files.
    ''' </summary>
    Private ptf As New PublicDefinitions.ptf()

    Private Sub btnAdditionalCompanies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdditionalCompanies.Click
        ' The cursor is restored only after the whole search returns, including a search that was
        ' stopped.
        Cursor.Current = Cursors.WaitCursor
        FindAdditionalCompanies()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enabling is refused while m_AdditionalCount is above zero, so after a search that found at
    ''' least one company the button stays off. FindAdditionalCompanies re-enables it itself only
    ''' when the search was stopped.
    ''' </summary>
    Private Sub ButtonsState(ByVal State As Boolean)
        If State = True And m_AdditionalCount > 0 Then
            btnAdditionalCompanies.Enabled = False
        Else
            btnAdditionalCompanies.Enabled = State
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' The same button acts as Stop search while a search runs and as OK otherwise, and its
        ' caption tells the two apart. Because the search runs on the UI thread, this click is
        ' only handled inside the search's own DoEvents calls. Setting StopSearch there makes the
        ' recursion return at its next check.
        If btnExit.Text = "Stop search" Then
            StopSearch = True
            btnExit.Text = "OK"
            Application.DoEvents()
        Else
            ' The selection is copied into the globals before closing, so pressing OK with nothing
            ' selected leaves the previous values in place.
            UpdateSelectedCompany()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub FindAdditionalCompanies()
        Dim server As DriveInfo
        Dim aDirInfo As DirectoryInfo
        Dim itemDrive As String
        Dim i As Integer

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Resetting the count first means both ButtonsState calls work from this search's results
        ' only.
        m_AdditionalCount = 0
        ButtonsState(False)

        m_FileList = "FileList:"

        ' The new caption makes btnExit_Click treat the next click as a stop request, and makes
        ' btnCancel_Click ignore clicks until the search ends.
        btnExit.Text = "Stop search"
        StopSearch = False

        m_NPaths = CShort(lvPreviousCompanies.Items.Count)

        ' ReDim with upper bound m_NPaths gives m_NPaths + 1 slots, and the loop below fills slots
        ' 1 to m_NPaths, matching the 1-based loop in WorkWithFilesInDir. With three listed rows,
        ' slots 1 to 3 hold their Path column text.
        ReDim m_Paths(m_NPaths)

        i = 0
        For Each aListItem As ListViewItem In lvPreviousCompanies.Items
            i = i + 1
            m_Paths(i) = aListItem.SubItems(1).Text
        Next aListItem

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Only ready fixed drives are searched, each from its root, so removable, network and
        ' unready drives are skipped. A stop ends the drive loop once the recursion for the
        ' current drive returns.
        For Each server In System.IO.DriveInfo.GetDrives()
            If server.IsReady And server.DriveType = DriveType.Fixed Then
                itemDrive = server.Name
                aDirInfo = New DirectoryInfo(itemDrive)
                WorkWithDirectory(aDirInfo)
                If StopSearch Then Exit For
            End If
        Next server

        ToolStripStatusLabel1.Text = ""
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' If anything was found this leaves the button disabled; otherwise it is enabled again.
        ButtonsState(True)

        ' A stopped search re-enables the search button even when companies were found, so the
        ' user can run it again. The flag is cleared so the next search does not stop at once.
        If StopSearch Then
            btnAdditionalCompanies.Enabled = True
            StopSearch = False
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

        btnExit.Text = "OK"
    End Sub

    Private Sub FormSelectPeachtreeDatabase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Raising the flag makes any running search unwind. Every way of closing the form, Cancel
        ' included, passes through here and copies the current selection into the globals. Callers
        ' tell a cancel apart by gblSelectCompanyCancelled and the dialog result.
        StopSearch = True
        UpdateSelectedCompany()
    End Sub

    Private Sub FormSelectPeachtreeDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Lets pending messages run so the wait cursor appears before the slow registry and file
        ' scan.
        Application.DoEvents()

        m_AdditionalCount = 0
        StopSearch = False

        lblAdditional.Text = ""
        lblPrevious.Text = ""

        Me.MinimizeBox = False

        ' Cleared on every load; only btnCancel_Click sets it back to True.
        Globals.gblSelectCompanyCancelled = False

        ' The search button is disabled while the list is rebuilt, so a search cannot start from a
        ' half-filled list.
        ButtonsState(False)

        LoadPreviouslyOpenedCompanies()

        ButtonsState(True)

        Me.Show()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A single click keeps the globals in step with the highlighted row, not only OK or a double
    ''' click.
    ''' </summary>
    Private Sub lvPreviousCompanies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPreviousCompanies.Click
        UpdateSelectedCompany()
    End Sub

    Private Sub lvPreviousCompanies_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvPreviousCompanies.ColumnClick
        Dim new_sorting_column As ColumnHeader

        Dim sort_order As SortOrder

        Me.Cursor = Cursors.WaitCursor

        new_sorting_column = lvPreviousCompanies.Columns(e.Column)

        ' A first click on any column sorts ascending. Clicking the column that already shows '> '
        ' switches to descending, and any other click sorts ascending. For example 'Company'
        ' becomes '> Company', then '< Company', then '> Company' again.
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
            ' Removes the two-character marker from the previous header, which relies on every
            ' marked header having received one of the prefixes added below.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' A new comparer is installed on each click with the column index and direction, and Sort
        ' then reorders all rows.
        lvPreviousCompanies.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        lvPreviousCompanies.Sort()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A double click acts like OK: the row is recorded and the dialog closes with an OK result.
    ''' </summary>
    Private Sub lvPreviousCompanies_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPreviousCompanies.DoubleClick
        UpdateSelectedCompany()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from three sources in turn. The first is HKEY_CURRENT_USER product keys
    ''' whose names begin with the nine-character prefix tested below. The second is the deeper
    ''' layout under the Version subkey, and the third is p*.ini files in the Windows directory.
    ''' Each candidate path gets a row only when Btrieve opens its company information file with
    ''' status 0.
    ''' </summary>
    Private Sub LoadPreviouslyOpenedCompanies()
        Dim subKey As Microsoft.Win32.RegistryKey
        Dim subKeyName As String
        Dim subSubKey As Microsoft.Win32.RegistryKey
        Dim subSubKeyName As String
        Dim subSubSubKey As Microsoft.Win32.RegistryKey
        Dim subSubSubKeyName As String

        Dim strPreviousVersion As String

        Dim foundItem As ListViewItem
        Dim iFoundItem As Short
        Dim iFoundPath As Short
        Dim lastAccess As Date, laDateTime As Date
        Dim bt As Btrieve
        Dim ci As CompanyInformation
        Dim thePath As String

        Dim SpecialCharacterIndex As Integer

        Dim FileNames() As String
        Dim companyPath As String

        Dim verObj As IniFile
        Dim numberCompanies As Integer
        Dim companyKey As String
        Dim gblPeachtreeVersion As String
        Dim gblCompanyVersion As Double

        ' iFoundPath counts rows actually added and starts at -1, so the first row gets index 0.
        ' That matches its ListView index because the list is cleared first and rows are only
        ' appended. iFoundItem stays -1 when no row qualifies, and laDateTime starts at 1/1/1900
        ' so any real write time beats it.
        iFoundItem = -1
        iFoundPath = -1
        laDateTime = #1/1/1900#

        Me.Cursor = Cursors.WaitCursor

        ToolStripStatusLabel1.Text = "Finding previously opened companies."

        With lvPreviousCompanies

            ' Clear removes columns as well as rows, so the four columns are added again on each
            ' load. Other methods read subitem 1 as the path and subitem 2 as the version.
            .Clear()
            .Columns.Add("Company", 215, HorizontalAlignment.Left)
            .Columns.Add("Path", 315, HorizontalAlignment.Left)
            .Columns.Add("Peachtree Version", 130, HorizontalAlignment.Left)
            .Columns.Add("Last Access", 104, HorizontalAlignment.Right)
        End With

        ' The key is opened read-only. When it is missing nothing is listed at all, including the
        ' INI sources further down, which sit inside the same If.
        subKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree", False)

        If Not subKey Is Nothing Then

            For Each subKeyName In subKey.GetSubKeyNames()

                ' Names shorter than nine characters cannot carry the prefix, and the length check
                ' keeps Substring(0, 9) from throwing. Those short names are tested for the
                ' Version layout instead.
                If subKeyName.Length >= 9 Then
                    'Is this a version of Peachtree?
                    '========================================
                    If subKeyName.Substring(0, 9).ToUpper = "PEACHTREE" Then

                        ' Any exception while reading one product key is swallowed. The rest of
                        ' that key is skipped, and the loop continues with the next sibling key.
                        Try
                            'Get list of Peachtree Versions
                            '========================================
                            subSubKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree\" & subKeyName, False)

                            If Not subSubKey Is Nothing Then

                                For Each subSubKeyName In subSubKey.GetSubKeyNames

                                    ' Each version subkey may hold an Open History key whose
                                    ' values are company folder paths; the value names themselves
                                    ' are not used.
                                    subSubSubKey = Registry.CurrentUser.OpenSubKey("Software\Peachtree\" & subKeyName _
                                                & "\" & subSubKeyName & "\Open History", False)

                                    If Not subSubSubKey Is Nothing Then

                                        For Each subSubSubKeyName In subSubSubKey.GetValueNames

                                            bt = New Btrieve
                                            ci = New CompanyInformation

                                            'Get the details of the previously opened company
                                            '========================================================
                                            thePath = subSubSubKey.GetValue(subSubSubKeyName).ToString()
                                            'Check to make sure path is valid.
                                            Try
                                                ' FullName throws on malformed paths. Exit For then
                                                ' leaves this value loop, so the remaining history
                                                ' entries of the same key are skipped too.
                                                thePath = New FileInfo(thePath).FullName
                                            Catch ex As Exception
                                                Exit For
                                            End Try
                                            ' Folders whose company file does not open produce no
                                            ' row, but btClose below still runs for them.
                                            If bt.btOpen(thePath & "\" & ptf.CompanyInformation, 0) = 0 Then

                                                'Get the name of the company
                                                '=====================================
                                                ci.Initialize(bt.ThreadIndex)


                                                ' Incremented only for rows about to be added,
                                                ' keeping it equal to the new row's index.
                                                iFoundPath = iFoundPath + 1

                                                strPreviousVersion = subKeyName

                                                bt.btStepFirst(0)

                                                'Determine Peachtree version
                                                '================================================
                                                If strPreviousVersion.Substring(0, 9).ToUpper = "PEACHTREE" Then
                                                    strPreviousVersion = strPreviousVersion.Substring(10)
                                                End If

                                                gblPeachtreeVersion = ""

                                                'Dig into the company dat file to get the version
                                                '=======================================================
                                                Support.VersionInfo(thePath, gblPeachtreeVersion, gblCompanyVersion)

                                                'Get the last write time of the company dat file.
                                                '================================================================
                                                Dim compDatInfo As New FileInfo(thePath & "\" & ptf.General)

                                                'Populate the list view
                                                '======================================
                                                foundItem = New ListViewItem(ci.CompanyName)
                                                foundItem.SubItems.Add(thePath)
                                                foundItem.SubItems.Add(gblPeachtreeVersion)

                                                ' The last write time of the general data file
                                                ' stands in for last access, both in the display and
                                                ' when choosing the preselected row.
                                                lastAccess = CDate(compDatInfo.LastWriteTime)

                                                'Set the item number of the 
                                                '       most recently accessed company
                                                '================================================================
                                                If gblCompanyPath = "" Then
                                                    ' With no current company path, the row with the
                                                    ' latest write time wins, and the strict comparison
                                                    ' keeps the earlier row on ties. With a current
                                                    ' path, the row whose path matches ignoring case is
                                                    ' chosen, and a later match overrides an earlier
                                                    ' one. For example, rows written at 09:00, 11:00 and
                                                    ' 10:00 with no current path select index 1.
                                                    If lastAccess > laDateTime Then

                                                        iFoundItem = iFoundPath
                                                        laDateTime = lastAccess

                                                    End If
                                                ElseIf gblCompanyPath.ToUpper = thePath.ToUpper Then
                                                    iFoundItem = iFoundPath
                                                End If

                                                ' Shown as two-digit month, day and year with
                                                ' 24-hour time.
                                                foundItem.SubItems.Add(lastAccess.ToString("MM/dd/yy HH:mm:ss"))
                                                lvPreviousCompanies.Items.Add(foundItem)
                                            End If

                                            ' Closed whether or not the open succeeded.
                                            bt.btClose()
                                            bt = Nothing

                                            ci = Nothing

                                        Next
                                        subSubSubKey.Close()

                                    End If

                                Next
                                subSubKey.Close()

                            End If

                        Catch ex As Exception
                        End Try

                    End If

                Else

                    ' This layout nests one level deeper: Version, then a product subkey, then
                    ' Open History, then further subkeys whose values are the company paths.
                    If subKeyName = "Version" Then

                        Try
                            'Get list of Peachtree Versions
                            '========================================
                            subKeyName = "Software\Peachtree\Version"
                            subSubKey = Registry.CurrentUser.OpenSubKey(subKeyName, False)

                            If Not subSubKey Is Nothing Then

                                For Each subSubKeyName In subSubKey.GetSubKeyNames
                                    ' Full key paths are built by concatenation because every
                                    ' OpenSubKey call here starts from the current-user root, not
                                    ' from the parent key.
                                    subSubSubKeyName = subKeyName & "\" & subSubKeyName & "\Open History"
                                    subSubSubKey = Registry.CurrentUser.OpenSubKey(subSubSubKeyName, False)

                                    If Not subSubSubKey Is Nothing Then

                                        For Each subSubSubSubKeyName As String In subSubSubKey.GetSubKeyNames
                                            subSubSubSubKeyName = subSubSubKeyName & "\" & subSubSubSubKeyName
                                            Dim subSubSubSubKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(subSubSubSubKeyName, False)
                                            If Not subSubSubSubKey Is Nothing Then

                                                For Each subSubSubSubSubKeyName As String In subSubSubSubKey.GetValueNames
                                                    Dim bt1 As New Btrieve
                                                    Dim ci1 As New CompanyInformation
                                                    'Get the details of the previously opened company
                                                    '========================================================
                                                    Dim strPath As String
                                                    strPath = subSubSubSubKey.GetValue(subSubSubSubSubKeyName).ToString()

                                                    'Check to make sure path is valid.
                                                    Try
                                                        ' As in the first layout, an invalid path ends the
                                                        ' loop over this key's remaining values.
                                                        strPath = New FileInfo(strPath).FullName
                                                    Catch ex As Exception
                                                        Exit For
                                                    End Try

                                                    If bt1.btOpen(strPath & "\" & ptf.CompanyInformation, 0) = 0 Then
                                                        'Get the name of the company
                                                        '=====================================
                                                        ci1.Initialize(bt1.ThreadIndex)

                                                        iFoundPath = iFoundPath + 1

                                                        bt1.btStepFirst(0)

                                                        'Determine Peachtree version
                                                        '================================================
                                                        gblPeachtreeVersion = ""

                                                        'Dig into the company dat file to get the version
                                                        '=======================================================
                                                        Support.VersionInfo(strPath, gblPeachtreeVersion, gblCompanyVersion)

                                                        'Get the last write time of the company dat file.
                                                        'This tells us when the company was last accessed.
                                                        '================================================================
                                                        Dim compDatInfo1 As New FileInfo(strPath & "\" & ptf.General)

                                                        'Populate the list view
                                                        '======================================
                                                        foundItem = New ListViewItem(ci1.CompanyName)
                                                        foundItem.SubItems.Add(strPath)
                                                        foundItem.SubItems.Add(gblPeachtreeVersion)

                                                        ' Same selection rule as the first layout. Because
                                                        ' iFoundPath keeps counting across sources, the
                                                        ' index stays valid for the combined list.
                                                        lastAccess = compDatInfo1.LastWriteTime

                                                        'Set the item number of the 
                                                        '       most recently accessed company
                                                        '================================================================
                                                        If gblCompanyPath = "" Then
                                                            If lastAccess > laDateTime Then
                                                                iFoundItem = iFoundPath
                                                                laDateTime = lastAccess
                                                            End If
                                                        ElseIf gblCompanyPath.ToUpper = strPath.ToUpper Then
                                                            iFoundItem = iFoundPath
                                                        End If

                                                        foundItem.SubItems.Add(lastAccess.ToString("MM/dd/yy HH:mm:ss"))
                                                        lvPreviousCompanies.Items.Add(foundItem)
                                                    End If

                                                    bt1.btClose()
                                                    bt1 = Nothing

                                                    ci1 = Nothing
                                                Next
                                                subSubSubSubKey.Close()
                                            End If
                                        Next
                                        subSubSubKey.Close()
                                    End If
                                Next
                                subSubKey.Close()
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
            subKey.Close()

            ' The Windows directory comes from the windir environment variable. Each matching
            ' file's Open History section lists folders under the keys Company0 to Company9.
            FileNames = Directory.GetFiles(Environment.GetEnvironmentVariable("windir"), "p*.ini")

            For Each companyPath In FileNames
                verObj = New IniFile(companyPath)

                ' At most ten entries are read per file, and the first missing or empty key ends
                ' the scan of that file, so any entries after a gap are never read.
                For numberCompanies = 0 To 9
                    companyKey = verObj.GetString("Open History", "Company" & numberCompanies, "")

                    If companyKey = "" Then
                        Exit For
                    End If

                    bt = New Btrieve
                    ci = New CompanyInformation

                    ' INI paths are used as stored, without the FullName step applied to registry
                    ' paths. A match against gblCompanyPath therefore depends on how the path was
                    ' stored, apart from case.
                    If bt.btOpen(companyKey & "\" & ptf.CompanyInformation, 0) = 0 Then
                        ci.Initialize(bt.ThreadIndex)

                        iFoundPath = iFoundPath + 1

                        bt.btStepFirst(0)

                        'Determine Peachtree version
                        '================================================
                        gblPeachtreeVersion = ""

                        'Dig into the company dat file to get the version
                        '=======================================================
                        Support.VersionInfo(companyKey, gblPeachtreeVersion, gblCompanyVersion)

                        'Populate the list view
                        '======================================
                        foundItem = New ListViewItem(ci.CompanyName)
                        foundItem.SubItems.Add(companyKey)
                        foundItem.SubItems.Add(gblPeachtreeVersion)

                        'Get the last write time of the company dat file.
                        'This tells us when the company was last accessed.
                        '================================================================
                        Dim compDatInfo As New FileInfo(companyKey & "\" & ptf.General)

                        lastAccess = compDatInfo.LastWriteTime

                        'Set the item number of the 
                        '       most recently accessed company
                        '================================================================
                        If gblCompanyPath = "" Then
                            If lastAccess > laDateTime Then
                                iFoundItem = iFoundPath
                                laDateTime = lastAccess
                            End If
                        ElseIf gblCompanyPath.ToUpper = companyKey.ToUpper Then
                            iFoundItem = iFoundPath
                        End If

                        foundItem.SubItems.Add(lastAccess.ToString("MM/dd/yy HH:mm:ss"))
                        lvPreviousCompanies.Items.Add(foundItem)
                    End If

                    bt.btClose()
                    bt = Nothing
                    ci = Nothing
                Next
            Next companyPath

        End If 'Not sub_key Is Nothing Then

        ToolStripStatusLabel1.Text = ""

        With lvPreviousCompanies

            ' Preselection runs only after all sources are read, so the index refers to the final
            ' row order. Select moves keyboard focus to the list so the highlight is visible.
            If iFoundItem >= 0 Then
                .Items.Item(iFoundItem).Selected = True
                .Items.Item(iFoundItem).EnsureVisible()
                .Select()
            End If

            ' Holds the total row count from all three sources for the summary label.
            SpecialCharacterIndex = .Items.Count

        End With

        If SpecialCharacterIndex = 1 Then
            lblPrevious.Text = " 1 previously opened company found."
        Else
            lblPrevious.Text = " " & SpecialCharacterIndex & " previously opened companies found."
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a display label from an edition code or name and a major version string. Versions
    ''' below 13 show as ' V' plus the number. Versions 13 to 16 show '200' followed by the version
    ''' minus 7, so '14' gives '200' then '7' then ' (V14)'. Versions 17 and above use '20' followed
    ''' by the version minus 7. CInt throws on a non-numeric version.
    ''' </summary>
    Private Function PeachtreeFlavorDescription(ByVal Flavor As String, ByVal Version As String) As String
        Dim description As String
        Dim flavorVersion As String

        flavorVersion = Version
        If CInt(flavorVersion) < 13 Then
            flavorVersion = " V" & flavorVersion
        ElseIf CInt(flavorVersion) < 17 Then
            flavorVersion = " 200" & (CSng(Version) - 7).ToString & " (V" & flavorVersion & ")"
        Else
            flavorVersion = " 20" & (CSng(Version) - 7) & " (V" & flavorVersion & ")"
        End If

        ' The short code and the full edition name map to the same label. Any other value keeps
        ' the flavor text as given, followed by the version part.
        Select Case Flavor
            Case "PFA", "Peachtree First Accounting"
                description = "First Accounting" & flavorVersion
            Case "PAW", "Peachtree Accounting"
                description = "Accounting" & flavorVersion
            Case "PCW", "Peachtree Complete Accounting"
                description = "Complete" & flavorVersion
            Case "PPA", "Peachtree Premium Accounting"
                description = "Premium" & flavorVersion
            Case "PPAD", "Peachtree Premium Accounting For Distribution"
                description = "Distribution" & flavorVersion
            Case "PPAM", "Peachtree Premium Accounting for Manufacturing"
                description = "Manufacturing" & flavorVersion
            Case "PPAC", "Peachtree Premium Accounting for Construction"
                description = "Construction" & flavorVersion
            Case "PPAN", "Peachtree Premium Accounting for Nonprofits"
                description = "Nonprofit" & flavorVersion
            Case "PPAA", "Peachtree Premium Accounting Accountants' Edition"
                description = "Accountants'" & flavorVersion
            Case "PTX", "Peachtree Quantum"
                description = "Quantum" & flavorVersion
            Case "PTXA", "Peachtree Quantum Accountants' Edition"
                description = "Quantum-Accountants'" & flavorVersion
            Case "PPAAT", "Peachtree Premium Accounting Trial Version"
                description = "Premium Trial" & flavorVersion
            Case "PTXT", "Peachtree Quantum Trial Version"
                description = "Quantum Trial" & flavorVersion
            Case Else
                description = Flavor & flavorVersion
        End Select

        Return description
    End Function

    ''' <summary>
    ''' Only the first selected row is copied, taking the path from subitem 1 and the version text
    ''' from subitem 2. PTVersion is then read from that folder's company information file. With
    ''' nothing selected, the globals keep their earlier values.
    ''' </summary>
    Private Sub UpdateSelectedCompany()
        For Each lviSelectedCompany As ListViewItem In lvPreviousCompanies.SelectedItems
            gblCompanyName = lviSelectedCompany.Text
            gblCompanyPath = lviSelectedCompany.SubItems(1).Text
            gblCompanyVersion = lviSelectedCompany.SubItems(2).Text
            PTVersion = PeachtreeVersion(gblCompanyPath & "\" & ptf.CompanyInformation)
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search: a directory's own files are checked before any subdirectory. StopSearch
    ''' is tested after the files and before each subdirectory, so a stop unwinds every level
    ''' quickly. Exceptions such as access denied from GetDirectories are swallowed, which skips
    ''' that branch while the search continues.
    ''' </summary>
    Private Sub WorkWithDirectory(ByVal aDir As DirectoryInfo)
        Dim aSubDir As DirectoryInfo


        WorkWithFilesInDir(aDir)
        If StopSearch Then Exit Sub
        Try
            For Each aSubDir In aDir.GetDirectories
                If StopSearch Then Exit Sub

                ' The inner Try keeps one failing subdirectory from ending the loop over its
                ' siblings.
                Try
                    WorkWithDirectory(aSubDir)
                Catch ex2 As Exception
                    Dim errorNumber As Integer = Err.Number
                End Try

            Next aSubDir
        Catch ex As Exception
            Dim errorNumber As Integer = Err.Number
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether one directory is a company folder and, if it is and opens, adds it to the
    ''' list as an additional company.
    ''' </summary>
    Private Sub WorkWithFilesInDir(ByVal aDir As DirectoryInfo)
        Dim aFile As FileInfo
        Dim tempPath As String
        Dim FileCount As Short
        Dim i As Integer
        Dim lastAccess As Date

        Dim gblPeachtreeVersion As String
        Dim gblCompanyVersion As Double

        Try

            tempPath = ""
            FileCount = 0
            tempPath = aDir.FullName

            ' Directories already listed are skipped entirely, so known companies are not added
            ' twice. The comparison is on the full path, ignoring case.
            For i = 1 To m_NPaths
                If m_Paths(i).ToUpper = tempPath.ToUpper Then
                    Exit Sub
                End If
            Next i

            ToolStripStatusLabel1.Text = "Searching " & tempPath

            ' Pumps UI messages once per directory, so the status text repaints and a stop or
            ' close click can set StopSearch during the scan.
            Application.DoEvents()

            For Each aFile In aDir.GetFiles

                If StopSearch Then Exit Sub
                Try
                    ' The three marker names are eleven characters each, so the length test
                    ' filters other files cheaply. A folder qualifies with a non-empty
                    ' COMPANY.DAT, a non-empty GENERAL.DAT and a VERSION.TXT of any size.
                    ' FileCount reaches 3 only when all three are seen, since each name occurs
                    ' once.
                    If Len(aFile.Name) >= 11 Then
                        If aFile.Name.ToUpper = "COMPANY.DAT" Then
                            If aFile.Length <> 0 Then FileCount = FileCount + 1
                        ElseIf aFile.Name.ToUpper = "GENERAL.DAT" Then
                            If aFile.Length <> 0 Then FileCount = FileCount + 1
                        ElseIf aFile.Name.ToUpper = "VERSION.TXT" Then
                            FileCount = FileCount + 1
                        End If
                    ElseIf Len(aFile.Name) = 10 Then

                        ' A ~PVSW~.LOC file met in the folder is deleted. If the delete fails,
                        ' only a message is shown and the scan of the folder goes on.
                        If aFile.Name.ToUpper = "~PVSW~.LOC" Then
                            Try
                                aFile.Delete()
                            Catch ex2 As Exception
                                MsgBox("File ~PVSW~.LOC found in " & aDir.FullName & " but could not be deleted.")
                            End Try
                        End If
                    End If
                    ' Stopping at three avoids reading the rest of a large folder, so a lock file
                    ' listed after that point is not visited.
                    If FileCount = 3 Then
                        Exit For
                    End If
                Catch ex As Exception

                End Try

            Next aFile

            If FileCount = 3 Then

                gblPeachtreeVersion = ""

                Dim bt As New Btrieve
                Dim ci As New CompanyInformation
                Dim itmAdditional As ListViewItem

                ' The row is added only when the company information file opens with status 0. The
                ' folder still goes into m_FileList below either way.
                If bt.btOpen(tempPath & "\" & ptf.CompanyInformation, 0) = 0 Then

                    ci.Initialize(bt.ThreadIndex)

                    '---------------------------------------------------------------------------
                    bt.btStepFirst(0)

                    Support.VersionInfo(tempPath, gblPeachtreeVersion, gblCompanyVersion)

                    ' Get the last write time of the company dat file.
                    ' This tells us when the company was last accessed.
                    Dim compDatInfo As New FileInfo(tempPath & "\" & ptf.General)

                    '---------------------------------------------------------------------------

                    'Populate the list view
                    '======================================
                    itmAdditional = New System.Windows.Forms.ListViewItem(ci.CompanyName)

                    itmAdditional.SubItems.Add(tempPath)
                    itmAdditional.SubItems.Add(gblPeachtreeVersion)
                    ' Blue text on light yellow sets search results apart from rows loaded from
                    ' open history.
                    itmAdditional.ForeColor = Color.Blue
                    itmAdditional.BackColor = Color.LightYellow


                    lastAccess = CDate(compDatInfo.LastWriteTime)
                    itmAdditional.SubItems.Add(lastAccess.ToString("MM/dd/yy HH:mm:ss"))

                    lvPreviousCompanies.Items.Add(itmAdditional)
                    m_AdditionalCount = m_AdditionalCount + 1
                    With lvPreviousCompanies
                        ' Focusing and scrolling to the newest row, together with DoEvents below,
                        ' shows progress while the search goes on.
                        itmAdditional.Focused = True
                        itmAdditional.EnsureVisible()
                        .Select()
                    End With

                    If m_AdditionalCount = 1 Then
                        lblAdditional.Text = " 1 additional company found."
                    Else
                        lblAdditional.Text = " " & CStr(m_AdditionalCount) & " additional companies found."
                    End If
                End If

                Application.DoEvents()

                bt.btClose()
                bt = Nothing
                ci = Nothing

                ' Appended for every folder that had the three files, whether or not it opened.
                m_FileList = m_FileList & vbCrLf & tempPath
            End If
        Catch ex As Exception
            ' Any exception ends processing of this directory, and the search continues with the
            ' caller's next subdirectory.
            If Err.Number = 5 Then
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Cancel is ignored while a search runs, because btnExit then reads Stop search, so the
        ' search must be stopped first.
        If btnExit.Text = "OK" Then
            gblSelectCompanyCancelled = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
End Namespace
