' Lets the user pick a freight tax code for the ship method at gblSelectedShipOption. On load it
' lists custom codes, then AvaTax codes, that begin with "FR", and preselects the one equal to
' that ship option's current TaxCode. OK, Enter and double-click all go through CloseForm, which
' writes the chosen code into gblShipOptions and calls UpdateXmlShipOptions before closing. Cancel
' closes without doing either.
Namespace AvaTax_for_Sage50
Public Class frmShipOption

    ''' <summary>
    ''' Sorted index of the preselected row, or -1 when the current tax code is not in the list.
    ''' </summary>
    Dim SelectedItem As Integer

    Private Sub frmShipOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        labelShipMethod.Text = gblShipOptions(gblSelectedShipOption).ShipMethod
        Dim TaxCode As String = gblShipOptions(gblSelectedShipOption).TaxCode
        Dim SelectedListItem As ListViewItem = Nothing
        SelectedItem = -1
        With lvShipOption
            .Items.Clear()
            .View = View.Details
            .Sorting = SortOrder.None
            If gblNumberOfCustomTaxCodeRecords > 0 Then
                For I As Integer = 0 To gblNumberOfCustomTaxCodeRecords - 1
                    If gblCustomTaxCodes(I).TaxCode.StartsWith("FR", System.StringComparison.Ordinal) Then

                        Dim item As New ListViewItem(gblCustomTaxCodes(I).TaxCode)
                        item.SubItems.Add(gblCustomTaxCodes(I).Description)
                        .Items.Add(item)
                        ' If an AvaTax code further down also matches, it replaces this match.
                        If gblCustomTaxCodes(I).TaxCode = TaxCode Then
                            SelectedListItem = item
                        End If
                    End If
                Next
            End If
            For I As Integer = 0 To gblNumberOfAvaTaxTaxCodeRecords - 1
                If gblAvaTaxTaxCodes(I).TaxCode.Substring(0, 2) = "FR" Then

                    Dim item As New ListViewItem(gblAvaTaxTaxCodes(I).TaxCode)
                    item.SubItems.Add(gblAvaTaxTaxCodes(I).Description)
                    .Items.Add(item)
                    If gblAvaTaxTaxCodes(I).TaxCode = TaxCode Then
                        SelectedListItem = item
                    End If
                End If
            Next
            .FullRowSelect = True
            ' Index is read only after ascending sorting is switched on, so it gives the row's
            ' sorted position; reading it earlier could select the wrong row.
            .Sorting = SortOrder.Ascending
            If SelectedListItem IsNot Nothing Then
                SelectedItem = SelectedListItem.Index
            End If
            If SelectedItem >= 0 Then
                .Items(SelectedItem).Selected = True
                .Select()
            End If
            .Focus()
        End With
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        CloseForm()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Close()
    End Sub

    Private Sub CloseForm()
        Dim strThisTaxCode As String = ""

        Try
            ' With no row selected this throws, and the catch leaves the stored TaxCode unchanged,
            ' but the XML update below still runs.
            strThisTaxCode = lvShipOption.SelectedItems(0).Text
            gblShipOptions(gblSelectedShipOption).TaxCode = strThisTaxCode
        Catch ex As Exception
        End Try
        UpdateXmlShipOptions()
        Close()
    End Sub

    Private Sub lvShipOption_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lvShipOption.KeyPress
        ' Character 13 is the carriage return sent by the Enter key.
        If Asc(e.KeyChar) = 13 Then
            CloseForm()
        End If
    End Sub

    Private Sub lvShipOption_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvShipOption.MouseDoubleClick
        CloseForm()
    End Sub
End Class
End Namespace
