' Lets the user pick a tax code for the item at gblSelectedItemTaxCode from a blank row, the
' custom tax codes and the AvaTax tax codes, with the item's current code preselected. OK, Enter
' or a double-click stores the chosen code in gblItemTaxCodes, calls UpdateXmlItemTaxCodes and
' closes, while Cancel closes without changes. Load records the preselected row in SelectedItem so
' VisibleChanged can scroll it into view.
Option Strict Off
Imports System.Windows.Forms

Namespace AvaTax_for_Sage50
Public Class frmItemTaxCode
    ''' <summary>
    ''' Row index of the preselected code after sorting, or -1 when the item's code matches no
    ''' listed row.
    ''' </summary>
    Dim SelectedItem As Integer
    Private Sub frmItemTaxCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        labelItemID.Text = gblItemTaxCodes(gblSelectedItemTaxCode).ItemID
        Dim SelectedCode As String = gblItemTaxCodes(gblSelectedItemTaxCode).TaxCode


        Dim ItemNumber As Integer = 0
        Dim SelectedListItem As ListViewItem = Nothing
        SelectedItem = -1
        lvItemTaxCode.Items.Clear()
        lvItemTaxCode.View = View.Details
        lvItemTaxCode.Sorting = SortOrder.None

        'start off with blank
        Dim li As New ListViewItem("")
        ' The blank row lets the user clear the item's code; its empty text sorts to the top.
        lvItemTaxCode.Items.Add(li)


        'loop thru custom Tax Codes and display them
        Dim i As Integer = 0
        If gblNumberOfCustomTaxCodeRecords > 0 Then
            For i = 0 To gblNumberOfCustomTaxCodeRecords - 1
                ' Rows are counted from 1 because the blank row is row 0, so before sorting the
                ' first custom code is row 1.
                ItemNumber = ItemNumber + 1
                Dim TaxCode As New ListViewItem(gblCustomTaxCodes(i).TaxCode)
                TaxCode.SubItems.Add(gblCustomTaxCodes(i).Description)
                lvItemTaxCode.Items.Add(TaxCode)
                If gblCustomTaxCodes(i).TaxCode = SelectedCode Then
                    SelectedItem = ItemNumber
                    SelectedListItem = TaxCode
                End If
            Next i
        End If

        ' add AvaTax Tax Codes
        For i = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1
            ItemNumber = ItemNumber + 1
            Dim TaxCode As New ListViewItem(gblAvaTaxTaxCodes(i).TaxCode)
            TaxCode.SubItems.Add(gblAvaTaxTaxCodes(i).Description)
            lvItemTaxCode.Items.Add(TaxCode)
            ' If a code is in both lists, the AvaTax row wins because it is matched last.
            If gblAvaTaxTaxCodes(i).TaxCode = SelectedCode Then
                SelectedItem = ItemNumber
                SelectedListItem = TaxCode
            End If
        Next i


        lvItemTaxCode.HeaderStyle = ColumnHeaderStyle.None
        lvItemTaxCode.FullRowSelect = True

        lvItemTaxCode.Sorting = SortOrder.Ascending

        ' sorting moves the items, so look up where the selected one ended up
        If SelectedListItem IsNot Nothing Then
            ' Sorting reorders rows, so the pre-sort ItemNumber is replaced by the row's new
            ' position.
            SelectedItem = lvItemTaxCode.Items.IndexOf(SelectedListItem)
        End If

        If SelectedItem >= 0 Then
            lvItemTaxCode.Items.Item(SelectedItem).Selected = True
            lvItemTaxCode.Select()
        End If

        lvItemTaxCode.Focus()

    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        CloseForm()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    Private Sub lvItemTaxCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvItemTaxCode.KeyPress
        ' Keys.Enter is 13, the same code as the carriage-return character.
        If Asc(e.KeyChar) = Keys.Enter Then
            CloseForm()
        End If

    End Sub

    Private Sub CloseForm()
        Dim newTaxCode As String = ""

        ' With no row selected, SelectedItems(0) throws; the empty Catch hides it and the form
        ' closes with the code unchanged.
        Try
            newTaxCode = lvItemTaxCode.SelectedItems(0).Text
            gblItemTaxCodes(gblSelectedItemTaxCode).TaxCode = newTaxCode.TrimEnd
            UpdateXmlItemTaxCodes()
        Catch ex As Exception
        End Try

        Me.Close()

    End Sub
    Private Sub frmItemTaxCode_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If SelectedItem >= 0 Then
            lvItemTaxCode.Items.Item(SelectedItem).EnsureVisible()
        End If

    End Sub

    Private Sub lvItemTaxCode_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvItemTaxCode.MouseDoubleClick
        CloseForm()
    End Sub

End Class
End Namespace
