' Lets the user pick a company data folder by browsing ready fixed and network drives in a
' directory tree that fills lazily. Each subfolder holding non-empty COMPANY.DAT and GENERAL.DAT
' files plus a VERSION.TXT is listed with its company name, read through Btrieve. On load, a
' starting folder of "\" is replaced by the registry open history or the ini DATAPATH, and
' selecting its drive walks the tree down to that folder. The chosen path, name and version go
' into shared globals and the form's fields, which callers read through the properties after the
' form closes; Cancel sets a global flag instead.
Imports System
Imports System.IO
Imports Microsoft.VisualBasic, Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32

Namespace AvaTax_for_Peachtree
Friend Class frmSelectCompany


    ''' <summary>
    ''' Three-character drive root such as "C:\", compared against the first three characters of
    ''' each drive combo item.
    ''' </summary>
    Dim mDrive As String = ""
    Dim mPath As String = ""
    Dim mCompany As String = ""
    Dim mVersion As String = ""
    ''' <summary>
    ''' Folder name whose list entry GetCompanies preselects and pushes into the globals.
    ''' </summary>
    Dim mCompanyFolderName As String = ""
    ''' <summary>
    ''' Parent folder whose immediate subfolders GetCompanies scans for company files.
    ''' </summary>
    Dim mCompanyFolderPath As String = ""
    Dim mIniPath As String = ""
    ''' <summary>
    ''' A position of zero for both leaves the form where Windows places it.
    ''' </summary>
    Dim mLeft As Integer = 0, mTop As Integer = 0
    ''' <summary>
    ''' Set in Load and cleared only at the end of the drive handler, so AfterSelect ignores the
    ''' selections made while the tree is walked to mPath.
    ''' </summary>
    Dim Loading As Boolean = False
    ''' <summary>
    ''' True when mPath itself holds the company files; decides which control gets focus and whether
    ''' the walk sets the folder name or the scan folder.
    ''' </summary>
    Dim IsCompanyPath As Boolean = False

    ''' <summary>
    ''' Supplies the company information and general data file names used to test and open folders.
    ''' </summary>
    Dim ptf As New PublicDefinitions.ptf

    Public ReadOnly Property Cancelled() As Boolean
        Get
            ' Load resets the shared flag to False and only btnCancel sets it True.
            Cancelled = gblSelectCompanyCancelled
        End Get
    End Property
    Public WriteOnly Property FormIcon() As String
        Set(ByVal Value As String)
            ' Value names an icon resource resolved relative to the form type's namespace.
            Me.Icon = New System.Drawing.Icon(Me.GetType(), Value)
        End Set
    End Property
    Public WriteOnly Property IniPath() As String
        Set(ByVal Value As String)
            mIniPath = Value
        End Set
    End Property
    Public ReadOnly Property NameOfCompany() As String
        Get
            NameOfCompany = mCompany
        End Get
    End Property
    Public Property Path() As String
        Get
            Path = mPath
        End Get
        Set(ByVal Value As String)
            ' Stored in long form with forward slashes turned into backslashes; Load treats a
            ' stored value of exactly "\" as a request to look up the data folder.
            mPath = [GetLongPath](Value)
            mPath = mPath.Replace("/", "\")
        End Set
    End Property

    Public ReadOnly Property CompanyVersion() As String
        Get
            CompanyVersion = mVersion
        End Get
    End Property
    Public Sub FormLocation(ByVal Left As Integer, ByVal Top As Integer)
        mLeft = Left
        mTop = Top
    End Sub
    ''' <summary>
    ''' Clears the results so the properties return empty strings to the caller.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gblSelectCompanyCancelled = True
        mPath = ""
        mCompany = ""
        mVersion = ""
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the database search dialog; on Cancel the path and company saved beforehand are
    ''' restored, and on OK this form closes with the values taken from the shared globals.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim frm As New frmSelectPeachtreeDatabase
        Dim holdPath As String, holdCompany As String

        holdPath = mPath
        holdCompany = mCompany
        frm.ShowDialog()
        If frm.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            mPath = holdPath
            mCompany = holdCompany
            If IsCompanyPath Then
                lvCompanies.Focus()
            Else
                tvDirectories.Focus()
            End If
        ElseIf frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            mPath = gblCompanyPath
            mCompany = gblCompanyName
            mVersion = gblCompanyVersion
            Me.Close()
        End If
        frm.Close()
        frm.Dispose()
        frm = Nothing
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateSelectedCompany()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the tree for the chosen drive, taking the first three characters of an item such as
    ''' "D:\  Data" to get "D:\".
    ''' </summary>
    Private Sub cbDrives_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDrives.SelectedIndexChanged
        Dim dirInfo As System.IO.DirectoryInfo
        mDrive = Me.cbDrives.SelectedItem.ToString.Substring(0, 3)
        dirInfo = New DirectoryInfo(mDrive)
        Dim rootNode As New TreeNode(mDrive)
        Me.Cursor = Cursors.WaitCursor
        Me.tvDirectories.Nodes.Clear()
        Me.tvDirectories.Nodes.Add(rootNode)
        Me.Fill(dirInfo, rootNode)
        If Me.tvDirectories.Nodes(0).FirstNode IsNot Nothing Then Me.tvDirectories.Nodes(0).FirstNode.EnsureVisible()

        ' A folder counts as a company folder only when the company information, general and
        ' version.txt files all exist; a leftover ~PVSW~.LOC file there is deleted and any failure
        ' ignored.
        If (System.IO.File.Exists(mPath + "\" + ptf.CompanyInformation)) And (System.IO.File.Exists(mPath + "\" + ptf.General)) And (System.IO.File.Exists(mPath + "\version.txt")) Then
            IsCompanyPath = True
            If System.IO.File.Exists(mPath & "\" & "~PVSW~.LOC") Then
                Try
                    System.IO.File.Delete(mPath & "\" & "~PVSW~.LOC")
                Catch ex As Exception
                End Try
            End If
        Else
            IsCompanyPath = False
        End If
        Dim parts() As String, part As String, idx As Integer, endIdx As Integer
        Dim node As TreeNode
        ' Walks mPath one segment at a time. For "C:\Data\Co1" the parts are "C:", "Data", "Co1"
        ' and endIdx is 3: "C:" matches the drive, "Data" is found and expanded and becomes the
        ' scan folder, then "Co1" is found, shown in tbPath, and either recorded as the folder to
        ' preselect or, if not a company folder, used as the scan folder.
        parts = mPath.Split("\")
        idx = 1
        node = rootNode
        endIdx = parts.Length
        ' A trailing backslash leaves an empty last part, which must not count as a level.
        If mPath.EndsWith("\") Then
            endIdx -= 1
        End If
        For Each part In parts
            If idx = 1 Then
                ' The first part must be this drive; otherwise only the root is selected and the
                ' walk stops.
                If (part.ToUpper + "\") = mDrive.ToUpper Then
                Else
                    Me.tvDirectories.SelectedNode = rootNode
                    Exit For
                End If
            Else
                Dim found As Boolean = False
                For Each child As TreeNode In node.Nodes
                    If child.Text = part Then
                        node = child
                        ' mPath is rewritten to the tree's own path at every matched level.
                        mPath = node.FullPath
                        If idx < endIdx Then
                            ' Expanding raises BeforeExpand, which replaces the placeholder with
                            ' real subfolders before the next level is searched.
                            node.Expand()
                            node.FirstNode.EnsureVisible()
                        End If
                        found = True
                        Exit For
                    End If
                Next
                ' A segment missing from the tree ends the walk, leaving tbPath and the company
                ' list as they were.
                If Not found Then
                    Exit For
                End If
                Me.tvDirectories.SelectedNode = node
            End If
            If idx = endIdx - 1 Then
                mCompanyFolderPath = node.FullPath
            ElseIf idx = endIdx Then
                Me.tbPath.Text = node.FullPath
                If IsCompanyPath Then
                    mCompanyFolderName = part
                Else
                    mCompanyFolderPath = node.FullPath
                End If
                GetCompanies()
                Exit For
            End If
            idx += 1
        Next
        Me.Cursor = Cursors.Default
        Loading = False
    End Sub

    Private Sub frmSelectCompany_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim d As System.IO.DriveInfo

        ' Keeps AfterSelect inert until the drive handler finishes walking the tree.
        Loading = True
        gblSelectCompanyCancelled = False
        Me.Cursor = Cursors.WaitCursor
        If mLeft <> 0 Or mTop <> 0 Then
            Me.Left = mLeft
            Me.Top = mTop
        End If

        'Returns all logical drives in The System.
        For Each d In IO.DriveInfo.GetDrives
            ' Only drives that are ready and fixed or network are offered; the first one becomes
            ' the default drive.
            If (d.IsReady) And (d.DriveType = DriveType.Fixed Or d.DriveType = DriveType.Network) Then
                If mDrive = "" Then mDrive = d.Name
                Me.cbDrives.Items.Add(d.Name & "  " & d.VolumeLabel)
            End If
        Next
        ' "\" means no folder was given: the registry open history is tried first, then the
        ' DATAPATH entry of the ini file.
        If mPath = "\" Then
            Dim T As String = ""
            T = GetPath()
            If T <> "" Then
                mPath = IO.Path.GetFullPath(T)
            Else
                Dim ptdir As String = "", files() As String
                ' With no ini path supplied, the Windows folder is searched for p*.ini files and
                ' the last match is kept.
                If mIniPath = "" Then
                    ptdir = System.Environment.GetEnvironmentVariable("windir")
                    files = System.IO.Directory.GetFiles(ptdir, "p*.ini")
                    For Each f As String In files
                        mIniPath = f
                    Next
                End If
                ' Get the path from the initialization file that they are using for Peachtree.
                Dim IniF As New IniFile(mIniPath)
                Dim Path As String = [GetLongPath](IniF.GetString("Lib", "DATAPATH", ""))
                If Path.Length <> 0 Then
                    mPath = Path
                End If
            End If
        End If
        ' The trailing backslash is stripped so the drive walk sees no empty last segment.
        If mPath.EndsWith("\") Then mPath = mPath.Substring(0, mPath.Length - 1)
        If mPath.Length >= 3 Then
            mDrive = mPath.Substring(0, 3)
        Else
            mDrive = "C:\"
        End If
        ' Try to select the drive in the combo box.
        On Error Resume Next
        For Each itm As Object In cbDrives.Items
            If itm.ToString.Substring(0, 3).ToUpper() = mDrive.ToUpper() Then
                Me.tbPath.Text = mPath
                ' Selecting the item raises cbDrives_SelectedIndexChanged, which builds the tree
                ' and lists companies; if no item matches, the tree stays empty.
                cbDrives.SelectedItem = itm
                Exit For
            End If
        Next itm
        ' Set the focus
        If IsCompanyPath = True Then
            Me.lvCompanies.Focus()
        Else
            Me.tvDirectories.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Single click pushes the selection into the globals and shows its path.
    ''' </summary>
    Private Sub lvCompanies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCompanies.Click
        UpdateSelectedCompany()
        Me.tbPath.Text = gblCompanyPath
    End Sub
    Private Sub lvCompanies_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvCompanies.DoubleClick
        UpdateSelectedCompany()
        Me.Close()
    End Sub

    ''' <summary>
    ''' A user-selected folder becomes the parent scanned for company subfolders.
    ''' </summary>
    Private Sub tvDirectories_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDirectories.AfterSelect
        If Not Loading Then
            Me.tbPath.Text = e.Node.FullPath
            mCompanyFolderPath = Me.tbPath.Text
            GetCompanies()
        End If
    End Sub
    ''' <summary>
    ''' A lone "*" child marks a node not yet filled; the first expansion swaps it for real
    ''' subfolders and rescans companies under that folder.
    ''' </summary>
    Private Sub tvDirectories_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvDirectories.BeforeExpand
        If e.Node.Nodes.Count > 0 Then
            If e.Node.FirstNode.Text = "*" Then
                e.Node.FirstNode.Remove()
                ' Call the Fill procedure with the TreeNode that
                ' was selected.
                Dim dir As New DirectoryInfo(e.Node.FullPath)
                Fill(dir, e.Node)
                mCompanyFolderPath = dir.FullName
                GetCompanies()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each subfolder gets a "*" child so the tree shows an expand sign without reading deeper; a
    ''' folder that cannot be read is left with the children added so far.
    ''' </summary>
    Private Sub Fill(ByVal Dir As DirectoryInfo, ByVal DirNode As TreeNode)
        Dim subDir As DirectoryInfo
        Dim node As TreeNode

        Try
            For Each subDir In Dir.GetDirectories()
                node = New TreeNode(subDir.Name)
                ' Add a placeholder dummy node beneath each folder.
                DirNode.Nodes.Add(node)
                node.Nodes.Add("*")
            Next
        Catch ex As Exception
            ' Do nothing...
        End Try
    End Sub


    Private Sub GetCompanies()
        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim intCtr As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        With lvCompanies
            .Items.Clear()
            .View = View.Details
            ' Starts empty so an unreadable scan folder produces an empty list instead of an
            ' error.
            Dim dirs() As System.IO.DirectoryInfo = {}
            Try
                Dim DI As New System.IO.DirectoryInfo(mCompanyFolderPath)
                dirs = DI.GetDirectories
            Catch ex As Exception
            End Try
            ' Iterate through each subdirectory checking for company files
            For Each d As System.IO.DirectoryInfo In dirs
                ' Counts the three marker files in this subfolder; a count of 3 makes it a company
                ' folder.
                intCtr = 0
                Try
                    For Each f As System.IO.FileInfo In d.GetFiles
                        Try
                            ' All three marker names are eleven characters, so shorter names are
                            ' skipped early; the data files count only when non-empty, while
                            ' VERSION.TXT counts at any size.
                            If Len(f.Name) >= 11 Then
                                If f.Name.ToUpper = "COMPANY.DAT" Then
                                    If f.Length <> 0 Then
                                        intCtr += 1
                                    End If
                                ElseIf f.Name.ToUpper = "GENERAL.DAT" Then
                                    If f.Length <> 0 Then
                                        intCtr += 1
                                    End If
                                ElseIf f.Name.ToUpper = "VERSION.TXT" Then
                                    intCtr += 1
                                End If
                            End If
                            ' If we have the 'General', 'Company' and version files, exit the loop.
                            If intCtr = 3 Then Exit For
                        Catch ex As Exception
                        End Try
                    Next

                    If intCtr = 3 Then
                        Dim Btrieve As New Btrieve()

                        Dim CO As New CompanyInformation()
                        ' A non-zero status means the file did not open and the folder is left out
                        ' of the list.
                        status = Btrieve.btOpen(d.FullName & "\" & ptf.CompanyInformation, -2)
                        If status = 0 Then
                            CO.Initialize(Btrieve.ThreadIndex)
                            ' The company name is read from CO after stepping to the file's first
                            ' record.
                            Btrieve.btStepFirst(0)
                            ' Columns are path, company name, version text and the general data
                            ' file's last write time; UpdateSelectedCompany reads the first three
                            ' by position.
                            lvItem = New System.Windows.Forms.ListViewItem(d.FullName)   ' Set the path
                            lvItem.SubItems.Add(CO.CompanyName)  ' Now add company name
                            Dim _Version As String = "", _iVersion As Double = 0
                            VersionInfo(d.FullName, _Version, _iVersion)
                            lvItem.SubItems.Add(_Version)  ' Now add company version information
                            Dim dfInfo As New System.IO.FileInfo(d.FullName & "\" & ptf.General)
                            lvItem.SubItems.Add(dfInfo.LastWriteTime.ToString("MM/dd/yy HH:mm:ss")) ' Now add dat file last write time
                            If (d.Name.ToUpper = mCompanyFolderName.ToUpper) Then lvItem.Selected = True
                            .Items.Add(lvItem)
                            CO = Nothing
                            Btrieve.btClose()
                            ' The entry matching the remembered folder name is selected and copied
                            ' into the globals at once.
                            If d.Name.ToUpper = mCompanyFolderName.ToUpper Then UpdateSelectedCompany()
                        End If
                        Btrieve = Nothing
                    End If
                Catch ex As Exception
                End Try
            Next
        End With
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Copies the selected list entry into the globals, the form's fields and PTVersion; the
    ''' globals are cleared first, so with nothing selected they stay empty, and with several
    ''' selected the last one wins.
    ''' </summary>
    Private Sub UpdateSelectedCompany()
        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim LVSelected As ListView.SelectedListViewItemCollection
        LVSelected = Me.lvCompanies.SelectedItems

        gblCompanyName = ""
        gblCompanyPath = ""
        gblCompanyVersion = ""
        For Each lvItem In LVSelected
            gblCompanyPath = lvItem.Text
            gblCompanyName = lvItem.SubItems(1).Text
            gblCompanyVersion = lvItem.SubItems(2).Text
            mPath = gblCompanyPath
            mCompany = gblCompanyName
            mVersion = gblCompanyVersion
            PTVersion = PeachtreeVersion(gblCompanyPath & "\" & ptf.CompanyInformation)
        Next lvItem
    End Sub
    ''' <summary>
    ''' Focus is set again once the form is visible, since Focus has no effect on controls not yet
    ''' shown.
    ''' </summary>
    Private Sub frmSelectCompany_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If IsCompanyPath = True Then
            Me.lvCompanies.Focus()
        Else
            Me.tvDirectories.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Searches HKCU Software\Peachtree\Version\&lt;each&gt;\Open History\&lt;each&gt; and takes
    ''' the first value of each key, cutting it at its last backslash, so "D:\Data\Co1\file" yields
    ''' "D:\Data\Co1". The last such value found is returned, or "" if none. An error in one branch
    ''' ends the search of the whole Version subtree.
    ''' </summary>
    Private Function GetPath() As String
        Dim AllUsers As String = "Software\Peachtree"
        Dim Key2Open As String = ""
        Dim sl As String()
        Dim pk As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(AllUsers, False)
        If pk Is Nothing Then Return ""
        sl = pk.GetSubKeyNames()
        Dim Result As String = ""
        For Each s As String In sl
            If s = "Version" Then
                Try
                    Key2Open = "Software\Peachtree\Version"
                    Dim rk As RegistryKey
                    rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Key2Open, False)
                    Dim tl As String()
                    If rk IsNot Nothing Then
                        tl = rk.GetSubKeyNames()
                        For Each t As String In tl
                            Key2Open = "Software\Peachtree\Version\" & t & "\Open History"
                            Dim rk2 As RegistryKey
                            rk2 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Key2Open, False)
                            If rk2 IsNot Nothing Then
                                Dim rl As String()
                                rl = rk2.GetSubKeyNames()
                                For Each u As String In rl
                                    Dim Key3Open As String = Key2Open & "\" & u
                                    Dim rk3 As RegistryKey
                                    rk3 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Key3Open, False)
                                    If rk3 IsNot Nothing Then
                                        Dim vl As String()
                                        vl = rk3.GetValueNames()
                                        For Each v As String In vl
                                            Dim x As String = "", y As String = ""
                                            Dim idx As Integer = 0
                                            x = rk3.GetValue(v).ToString()
                                            idx = x.LastIndexOf("\"c)
                                            ' A value without a backslash after its first
                                            ' character is ignored, but the loop still stops after
                                            ' that first value.
                                            If idx > 0 Then
                                                y = x.Remove(idx)
                                                Result = y
                                            End If
                                            Exit For
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return Result
    End Function
End Class
End Namespace
