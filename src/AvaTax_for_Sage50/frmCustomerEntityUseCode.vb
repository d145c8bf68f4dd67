' Presents a pick list of entity/use codes for the customer at gblSelectedCustomer and writes the
' chosen or newly typed code and description back to that customer. EntityUseCodes supplies a
' fixed table of 26 standard codes addressed by a 1-based index. On load, the form merges that
' table with every distinct non-standard code already held by any customer in gblCustomers, then
' preselects the customer's current code. OK, Enter or a double-click all end in CloseForm.
' CloseForm stores the result in the global customer record before calling
' UpdateXmlCustomerEntityUseCodes.
Namespace AvaTax_for_Sage50
''' <summary>
''' Code and Description are parallel tables over the same 1-based index, so entry i of one belongs
''' with entry i of the other. Adding a code means adding a case to both and raising NumberOfCodes.
''' </summary>
Friend Class EntityUseCodes
    ''' <summary>
    ''' Any index outside 1 to 26, including 0 and negatives, falls to Case Else and returns an
    ''' empty string. The letters are not contiguous: index 13 gives "N", so "M" and "O" do not
    ''' appear.
    ''' </summary>
    Default Public ReadOnly Property Code(ByVal i As Short) As String
        Get
            Select Case i 'These Codes are Standard and Fixed
                Case 1
                    Return "A"
                Case 2
                    Return "B"
                Case 3
                    Return "C"
                Case 4
                    Return "D"
                Case 5
                    Return "E"
                Case 6
                    Return "F"
                Case 7
                    Return "G"
                Case 8
                    Return "H"
                Case 9
                    Return "I"
                Case 10
                    Return "J"
                Case 11
                    Return "K"
                Case 12
                    Return "L"
                Case 13
                    Return "N"
                Case 14
                    Return "P"
                Case 15
                    Return "Q"
                Case 16
                    Return "R"
                Case 17
                    Return "S"
                Case 18
                    Return "T"
                Case 19
                    Return "U"
                Case 20
                    Return "V"
                Case 21
                    Return "W"
                Case 22
                    Return "X"
                Case 23
                    Return "Y"
                Case 24
                    Return "Z"
                Case 25
                    Return "MED1"
                Case 26
                    Return "MED2"
                Case Else
                    Return ""
            End Select

        End Get


    End Property
    ''' <summary>
    ''' Callers loop 1 To NumberOfCodes, so this count must equal the number of cases in Code and
    ''' Description. A larger value would add rows with empty text.
    ''' </summary>
    Public ReadOnly Property NumberOfCodes() As Short
        Get
            Return (26)
        End Get
    End Property
    Public ReadOnly Property Description(ByVal i As Short) As String
        Get
            Select Case i
                Case 1
                    Return "Federal Government"
                Case 2
                    Return "State Government"
                Case 3
                    Return "Tribe/Status Indian/Indian Band"
                Case 4
                    Return "Foreign Diplomat"
                Case 5
                    Return "Charitable or benevolent organization"
                Case 6
                    Return "Religious or educational organization"
                Case 7
                    Return "Resale"
                Case 8
                    Return "Commercial agricultural production"
                Case 9
                    Return "Industrial production/manufacturer"
                Case 10
                    Return "Direct pay permit"
                Case 11
                    Return "Direct mail"
                Case 12
                    Return "Other"
                Case 13
                    Return "Local government"
                Case 14
                    Return "Commercial aguaculture"
                Case 15
                    Return "Commercial fishery"
                Case 16
                    Return "Non-resident"
                Case 17
                    Return "Custom Code 1"
                Case 18
                    Return "Custom Code 2"
                Case 19
                    Return "Custom Code 3"
                Case 20
                    Return "Custom Code 4"
                Case 21
                    Return "Custom Code 5"
                Case 22
                    Return "Custom Code 6"
                Case 23
                    Return "Custom Code 7"
                Case 24
                    Return "Custom Code 8"
                Case 25
                    Return "Excise tax only"
                Case 26
                    Return "Excise tax + sales & use tax"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

End Class
Public Class frmCustomerEntityUseCode
    Dim SelectedItem As Integer
    ''' <summary>
    ''' Expects gblSelectedCustomer to index a valid entry of gblCustomers before the form loads.
    ''' </summary>
    Private Sub frmCustomerEntityUseCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim entityuseCodes As New EntityUseCodes
        labelCustomerID.Text = gblCustomers(gblSelectedCustomer).CustomerID
        Dim EntityUseCode As String = gblCustomers(gblSelectedCustomer).EntityUseCode
        Dim CustomerCode As Global1.Customer = gblCustomers(gblSelectedCustomer)
        lvEntityUseCode.Visible = True 'Do this to always turn on the list at this moment
        tbCustomCode.Text = ""
        tbCustomDescription.Text = ""
        lvEntityUseCode.Items.Clear()

        With lvEntityUseCode
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            ' Adds a leading row with empty code and description. A customer with no code matches
            ' this row in the selection loop below, and choosing it saves an empty code.
            Dim li1 As New ListViewItem()
            li1 = .Items.Add("")
            li1.SubItems.Add("")
            Dim NoOfCodes As Short = entityuseCodes.NumberOfCodes
            For i As Int16 = 1 To NoOfCodes
                li1 = New ListViewItem(entityuseCodes.Code(i))
                li1.SubItems.Add(entityuseCodes.Description(i))
                Dim a = .Items.Add(li1)
            Next
            ' Each customer's code is added only once, with the description of the first customer
            ' that has it. Example: if customers 2 and 5 both hold code "ABC", only customer 2's
            ' description is listed.
            For j = 0 To (Global1.gblCustomers.Count - 1)
                Dim SomeEntityUseCode As String = gblCustomers(j).EntityUseCode
                If SomeEntityUseCode <> String.Empty Then   'If a customer entity/use code is not empty
                    Dim FoundIt As Boolean = False
                    For i As Int16 = 1 To entityuseCodes.NumberOfCodes
                        If SomeEntityUseCode = entityuseCodes.Code(i) Then
                            FoundIt = True
                            Exit For
                        End If
                    Next
                    ' The rows added so far include the standard codes and earlier customer codes,
                    ' so this check also catches a code shared by several customers.
                    For Each existingItem As ListViewItem In .Items
                        If existingItem.Text = SomeEntityUseCode Then
                            FoundIt = True
                            Exit For
                        End If
                    Next
                    ' Codes that match a standard code or a row already in the list are skipped, so
                    ' no code shows twice.
                    If FoundIt = False Then 'Don't add duplicate customer codes
                        Dim li1customer As New ListViewItem(SomeEntityUseCode)
                        li1customer.SubItems.Add(gblCustomers(j).CodeDescription)
                        .Items.Add(li1customer)
                        NoOfCodes += 1
                    End If
                End If
            Next
            .HeaderStyle = ColumnHeaderStyle.Nonclickable
            .FullRowSelect = True
            ' Sorting is switched on only after every row is added, so the list is reordered once
            ' by code text. The blank row then sorts ahead of the codes.
            .Sorting = SortOrder.Ascending
            ' Runs after the sort, so index i refers to the sorted order. It selects the first row
            ' whose text equals the customer's current code.
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).Text = EntityUseCode Then
                    .Items(i).Selected = True
                    .Select()
                    Exit For
                End If
            Next
            .Focus()
        End With

    End Sub


    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        ' A typed custom code must not match any listed code, standard or taken from another
        ' customer, and must have a description. If the code box is empty, CloseForm falls back to
        ' the list selection.
        Dim CustomCode As String = tbCustomCode.Text
        If CustomCode <> "" Then
            For i As Integer = 1 To lvEntityUseCode.Items.Count Step 1
                If lvEntityUseCode.Items(i - 1).Text = CustomCode Then
                    MsgBox("Code is already defined.  Choose another code.")
                    Exit Sub
                End If
            Next
            If tbCustomDescription.Text = "" Then
                MsgBox("Please enter a description for the code")
                Exit Sub
            End If
        End If
        CloseForm()
    End Sub
    ''' <summary>
    ''' A typed custom code takes priority over any list selection. The record in gblCustomers is
    ''' updated before UpdateXmlCustomerEntityUseCodes is called, and the form closes only once a
    ''' code or the blank row has been chosen.
    ''' </summary>
    Private Sub CloseForm()
        Dim EntityUseCode As String = "", CodeDescription As String = ""
        If tbCustomCode.Text <> "" Then
            EntityUseCode = tbCustomCode.Text
            CodeDescription = tbCustomDescription.Text
        Else
            Dim selectedItems As System.Windows.Forms.ListView.SelectedListViewItemCollection
            ' Reads the first selected row. MultiSelect is off, so there is at most one.
            selectedItems = lvEntityUseCode.SelectedItems
            If selectedItems.Count = 0 Then
                MsgBox("Please select a code or enter a custom code")
                Exit Sub
            End If
            EntityUseCode = selectedItems(0).Text
            ' SubItems(1) is the description column. Every row built in the Load handler has one,
            ' including the blank row.
            CodeDescription = selectedItems(0).SubItems(1).Text
        End If
        gblCustomers(gblSelectedCustomer).EntityUseCode = EntityUseCode
        gblCustomers(gblSelectedCustomer).CodeDescription = CodeDescription
        UpdateXmlCustomerEntityUseCodes()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enter in the list calls CloseForm directly and does not run the duplicate and description
    ''' checks in buttonOK_Click.
    ''' </summary>
    Private Sub lvEntityUseCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvEntityUseCode.KeyPress
        If Asc(e.KeyChar) = 13 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' A double-click also goes straight to CloseForm. If the custom code box is not empty, the
    ''' typed code is saved rather than the clicked row.
    ''' </summary>
    Private Sub lvEntityUseCode_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvEntityUseCode.MouseDoubleClick
        CloseForm()
    End Sub

    ''' <summary>
    ''' Hides the list while a custom code is typed and moves focus to the description box. Clearing
    ''' the code also clears the description and shows the list again.
    ''' </summary>
    Private Sub tbCustomCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCustomCode.Leave
        If tbCustomCode.Text = "" Then
            tbCustomDescription.Text = ""
            lvEntityUseCode.Visible = True
        Else
            lvEntityUseCode.Visible = False
            tbCustomDescription.Select()
        End If
    End Sub
End Class
End Namespace
