Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService

Namespace AvaTax_for_Sage50
''' <summary>
''' Lists the company's documents on the tax service dated From to To, of any type and status, with
''' their code, type, date, status, total and tax. The range starts as the transaction list's
''' default range does.
''' </summary>
Public Class formReconcileTaxHistory
    ''' <summary>
    ''' Give the General file's name and the Btrieve status codes to compare with.
    ''' </summary>
    Dim ptf As New PawCom2.PublicDefinitions.ptf
    Dim bts As New PawCom2.PublicDefinitions.bts

    Private Sub formReconcileTaxHistory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today stays the range when the General file cannot be opened or record 4 is not found.
        Dim StartDate As DateTime = Today
        Dim EndDate As DateTime = Today
        Dim Btrieve As New Btrieve
        Dim myGeneralData As New GeneralData

        ' The periods are in General record 4, read as the transaction list reads them.
        If Btrieve.btOpen(gblSage50CompanyPath & "\" & ptf.General, -2) = bts.OK Then
            ' Binds the record's fields to the slot this instance opened, so they read from the
            ' buffer btGetEqual fills.
            myGeneralData.Initialize(Btrieve.ThreadIndex)
            ' Puts 4 into the key buffer for key 0, which btGetEqual(0) then looks up.
            Btrieve.SetKeyInt16(4, 0)
            If Btrieve.btGetEqual(0) = bts.OK Then
                frmSelectTransaction.SetDefaultDateRange(myGeneralData, StartDate, EndDate)
            End If
            ' Runs whether or not the record was found, so the slot is not left open.
            Btrieve.btClose()
        End If
        dtpFrom.Value = StartDate
        dtpTo.Value = EndDate
        For Each Column As String In New String() {"Document Code", "Type", "Date", "Status", "Total Amount", "Total Tax"}
            lvDocuments.Columns.Add(Column, 120)
        Next
    End Sub

    Private Sub buttonReconcile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonReconcile.Click
        Dim historyRequest As New ReconcileTaxHistoryRequest()
        historyRequest.CompanyCode = gblSage50CompanyCode
        historyRequest.DocStatus = -1 'DocStatus.Any
        historyRequest.DocType = -1 'DocumentType.Any
        ' Only the date part is sent; any time of day on the pickers is dropped.
        historyRequest.StartDate = dtpFrom.Value.Date
        historyRequest.EndDate = dtpTo.Value.Date

        ' Cleared before the call, so a failed call leaves an empty list and no count.
        lvDocuments.Items.Clear()
        labelCount.Text = ""
        Util.PreMethodCall(Me, labelCount)
        Dim historyResult As ReconcileTaxHistoryResult
        Try
            Dim taxClient As New TaxSvc()
            CType(Owner, formMain).SetConfig(taxClient)
            historyResult = taxClient.ReconcileTaxHistory(historyRequest)
        Catch ex As Exception
            ' The cursor and status text are restored on this path too, because Exit Sub skips the
            ' call below; historyResult is therefore only used once it has been assigned.
            Util.PostMethodCall(Me, labelCount)
            Util.ShowError(ex)
            Exit Sub
        End Try
        Util.PostMethodCall(Me, labelCount)

        ' An Error or worse result lists each message as "Name: Summary" on its own line; a
        ' warning still lists the documents.
        If historyResult.ResultCode >= SeverityLevel.Error Then
            MsgBox("Could not get tax history." & vbCrLf & String.Join(vbCrLf, historyResult.Messages.Select(Function(m) m.Name & ": " & m.Summary)))
            Exit Sub
        End If

        For Each Document As GetTaxResult In historyResult.GetTaxResults
            Dim Item As New ListViewItem(Document.DocCode)
            Item.SubItems.Add(Document.DocType.ToString)
            Item.SubItems.Add(Document.DocDate.ToShortDateString)
            Item.SubItems.Add(Document.DocStatus.ToString)
            Item.SubItems.Add(Format(Document.TotalAmount, "Standard"))
            Item.SubItems.Add(Format(Document.TotalTax, "Standard"))
            lvDocuments.Items.Add(Item)
        Next
        ' The count is the service's RecordCount, not the number of rows added.
        labelCount.Text = historyResult.RecordCount & " documents"
    End Sub

    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
