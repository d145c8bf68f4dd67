' A form that lists every address record of every customer with its tax code and lets the user
' assign one sales tax code to the checked rows. LoadTaxCodes runs on load and again after each
' change. It walks the customer file and, for each customer, that customer's addresses, then fills
' the code combo box from the sales tax code file. Each row stores the address record number and
' type number in columns 6 and 7, and btnChangeTaxCodes_Click uses these to find the record again
' and rewrite it. m_SortingColumn is the only state shared between events and tracks the header
' used for the last column sort.
Namespace AvaTax_for_Peachtree
Public Class frmSetTaxcodes
    ''' <summary>
    ''' Header last clicked for sorting. Its text carries a "&gt; " or "&lt; " prefix, which
    ''' lvTaxCodes_ColumnClick reads to choose the next direction and strips before moving the
    ''' prefix to another column.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    Private Sub frmSetTaxcodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadTaxCodes()
    End Sub

    Private Sub LoadTaxCodes()
        Dim btrvAddresses As New Btrieve
        Dim clsAddresses As New Addresses
        Dim btrvCustomers As New Btrieve
        Dim clsCustomers As New Customers
        Dim btrvTaxCodes As New Btrieve
        Dim clsTaxCodes As New SalesTaxCode
        Dim bts As New PublicDefinitions.bts
        Dim ptf As New PublicDefinitions.ptf
        Dim intStatus As Short
        Dim intIndex As Integer

        ' Customers are opened before addresses. If the first open fails, the second is skipped,
        ' so one status check covers both opens.
        intStatus = btrvCustomers.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, 0)
        If intStatus = bts.OK Then intStatus = btrvAddresses.btOpen(gblSage50CompanyPath & "\" & ptf.Address, 0)
        If intStatus <> bts.OK Then
            btrvCustomers.btClose()
            btrvCustomers = Nothing
            btrvAddresses = Nothing
            bts = Nothing : ptf = Nothing
            MsgBox("Could not open customer addresses.  Status = " & intStatus)
            Exit Sub
        End If
        ' The address and customer field values are read after each fetch on their handle, so each
        ' class must be initialized with the thread index of its own open file.
        clsCustomers.Initialize(btrvCustomers.ThreadIndex)
        clsAddresses.Initialize(btrvAddresses.ThreadIndex)

        With lvTaxCodes
            .Visible = True
            .Items.Clear()
            .View = View.Details
            ' Sorting stays off while rows are added and is set to Ascending only after the list
            ' is filled, so the list is sorted once rather than on every insert.
            .Sorting = SortOrder.None
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .FullRowSelect = True
            .CheckBoxes = True

            intStatus = btrvCustomers.btGetFirst(0, 0)
            Do While intStatus = bts.OK
                intIndex = clsCustomers.Index
                ' Key 2 is built from the customer record number at offset 0 and the address type
                ' number at offset 4. Type 0 is the Bill To address, so btGetEqual starts at that
                ' customer's first address.
                btrvAddresses.SetKeyInt32(intIndex, 0)
                btrvAddresses.SetKeyInt32(0, 4)
                intStatus = btrvAddresses.btGetEqual(2, 0)
                Do While intStatus = bts.OK
                    Dim lvItem As New ListViewItem(clsCustomers.CustomerID)
                    lvItem.SubItems.Add(clsAddresses.Name)
                    lvItem.SubItems.Add(clsAddresses.City)
                    lvItem.SubItems.Add(clsAddresses.State)
                    ' For example, type 0 shows "Bill To" and type 2 shows "Ship To 2".
                    If clsAddresses.AddressTypeNumber = 0 Then
                        lvItem.SubItems.Add("Bill To")
                    Else
                        lvItem.SubItems.Add("Ship To " & clsAddresses.AddressTypeNumber)
                    End If
                    lvItem.SubItems.Add(clsAddresses.TaxCode)
                    ' Columns 6 and 7 hold the raw key values (record number and type number) that
                    ' btnChangeTaxCodes_Click reads back to locate this exact address.
                    lvItem.SubItems.Add(clsAddresses.CustomerRecordNumber.ToString)
                    lvItem.SubItems.Add(clsAddresses.AddressTypeNumber.ToString)
                    .Items.Add(lvItem)

                    intStatus = btrvAddresses.btGetNext(2, 0)
                    ' btGetNext keeps moving along key 2 into the next customer's addresses, so
                    ' the loop stops as soon as the record number no longer matches this customer.
                    If clsAddresses.CustomerRecordNumber <> intIndex Then intStatus = bts.EndOfFile
                Loop

                intStatus = btrvCustomers.btGetNext(0, 0)
            Loop

            'Allow sorting of list view control
            .Sorting = SortOrder.Ascending
        End With
        btrvAddresses.btClose()
        btrvAddresses = Nothing
        clsAddresses = Nothing
        btrvCustomers.btClose()
        btrvCustomers = Nothing
        clsCustomers = Nothing


        ' The tax code file is read after the address files are closed. A failure here only leaves
        ' the combo box unfilled; the address list already shown is kept.
        intStatus = btrvTaxCodes.btOpen(gblSage50CompanyPath & "\" & ptf.SalesTaxCode, 0)
        If intStatus = bts.OK Then
            clsTaxCodes.Initialize(btrvTaxCodes.ThreadIndex)

            Me.cbTaxCodes.Items.Clear()
            intStatus = btrvTaxCodes.btGetFirst(0, 0)
            Do While intStatus = bts.OK
                Me.cbTaxCodes.Items.Add(clsTaxCodes.SalesTaxCode)
                intStatus = btrvTaxCodes.btGetNext(0, 0)
            Loop
            btrvTaxCodes.btClose()
            clsTaxCodes = Nothing
            ' This picks a default code so the text is not empty. The value written is
            ' cbTaxCodes.Text, which must match an entry in the list.
            If Me.cbTaxCodes.Items.Count > 0 Then Me.cbTaxCodes.SelectedIndex = 0
        Else
            MsgBox("Could not open Sage50 sales tax code data.  Status = " & intStatus)
        End If
        btrvTaxCodes = Nothing
        bts = Nothing : ptf = Nothing
    End Sub

    Private Sub btnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckAll.Click
        Dim i As Integer = 0

        For i = 0 To (lvTaxCodes.Items.Count - 1)
            lvTaxCodes.Items.Item(i).Checked = True
        Next
    End Sub

    Private Sub btnUncheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUncheckAll.Click
        Dim i As Integer = 0

        For i = 0 To (lvTaxCodes.Items.Count - 1)
            lvTaxCodes.Items.Item(i).Checked = False
        Next
    End Sub

    Private Sub btnCheckSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckSelected.Click
        Dim intCount As Integer = lvTaxCodes.SelectedItems.Count
        Dim lvItem As Integer = 0, i As Integer

        ' An Integer compared with Nothing is compared with 0, so this exits when no rows are
        ' selected.
        If intCount = Nothing Then Exit Sub

        For i = 0 To (intCount - 1)
            ' A selected item's Index is its position in Items, which is used to set the check on
            ' the same row.
            lvItem = lvTaxCodes.SelectedItems.Item(i).Index
            lvTaxCodes.Items.Item(lvItem).Checked = True
        Next
    End Sub

    Private Sub btnUncheckSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUncheckSelected.Click
        Dim intCount As Integer = lvTaxCodes.SelectedItems.Count
        Dim lvItem As Integer = 0, i As Integer

        If intCount = Nothing Then Exit Sub

        For i = 0 To (intCount - 1)
            lvItem = lvTaxCodes.SelectedItems.Item(i).Index
            lvTaxCodes.Items.Item(lvItem).Checked = False
        Next

        Return
    End Sub

    Private Sub lvTaxCodes_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvTaxCodes.ColumnClick
        Dim clickedCol As ColumnHeader = Me.lvTaxCodes.Columns(e.Column)
        Dim newSortOrder As SortOrder
        'Determine whether the column is the same as the last column clicked.
        If m_SortingColumn Is Nothing Then
            newSortOrder = SortOrder.Ascending
        Else
            ' Set the sort order.
            If clickedCol.Equals(m_SortingColumn) Then
                ' Reverse the current sort direction for this column.
                If (m_SortingColumn.Text.StartsWith("> ")) Then
                    newSortOrder = SortOrder.Descending
                Else
                    newSortOrder = SortOrder.Ascending
                End If
            Else
                ' Sort by ascending for a new column.
                newSortOrder = SortOrder.Ascending
            End If

            ' Remove the old sort indicator.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        ' Display the new sort order.
        m_SortingColumn = clickedCol

        If newSortOrder = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' Create a comparer.
        lvTaxCodes.ListViewItemSorter = New ListViewComparer(e.Column, newSortOrder)

        ' Sort.
        lvTaxCodes.Sort()
    End Sub

    Private Sub btnChangeTaxCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeTaxCodes.Click
        Dim btrvAddresses As New Btrieve
        Dim clsAddresses As New Addresses
        Dim bts As New PublicDefinitions.bts
        Dim ptf As New PublicDefinitions.ptf
        Dim intAddrRecNum As Integer, intAddrTypNum As Integer

        ' Typed text that is not one of the loaded codes is refused, so only a code from the sales
        ' tax file is written.
        If Not Me.cbTaxCodes.Items.Contains(Me.cbTaxCodes.Text) Then
            MsgBox("Select a tax code from the list.")
            Exit Sub
        End If

        Status = btrvAddresses.btOpen(gblSage50CompanyPath & "\" & ptf.Address, 0)
        If Status <> bts.OK Then
            btrvAddresses = Nothing
            MsgBox("Could not open customer address data.  Status = " & Status)
            Exit Sub
        End If
        clsAddresses.Initialize(btrvAddresses.ThreadIndex)

        With lvTaxCodes
            For i As Integer = 0 To (Me.lvTaxCodes.Items.Count - 1)
                If Me.lvTaxCodes.Items.Item(i).Checked = True Then
                    ' The stored text is converted back to Integer to rebuild the key 2 values set
                    ' when the list was loaded.
                    intAddrRecNum = .Items.Item(i).SubItems(6).Text
                    intAddrTypNum = .Items.Item(i).SubItems(7).Text

                    btrvAddresses.SetKeyInt32(intAddrRecNum, 0)
                    btrvAddresses.SetKeyInt32(intAddrTypNum, 4)
                    ' btGetEqual loads the record into the buffer so that only TaxCode is changed
                    ' and btUpdate writes back the rest of the fetched record.
                    Status = btrvAddresses.btGetEqual(2, 0)
                    If Status <> bts.OK Then
                        MsgBox("Could not find address.  Status = " & Status)
                        ' The first failed lookup or update stops the loop. Rows earlier in the
                        ' list stay updated and later checked rows are left untouched.
                        Exit For
                    End If

                    clsAddresses.TaxCode = Me.cbTaxCodes.Text

                    Status = btrvAddresses.btUpdate(2, 0)
                    If Status <> bts.OK Then
                        MsgBox("Could not update address. Status = " & Status)
                        Exit For
                    End If
                End If
            Next
        End With
        btrvAddresses.btClose()
        btrvAddresses = Nothing
        clsAddresses = Nothing
        bts = Nothing
        ptf = Nothing

        ' Reloading rebuilds the list from the file, so it shows the written codes and clears
        ' every check box.
        Me.LoadTaxCodes()

        Return
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
End Namespace
