Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService

Namespace AvaTax_for_Sage50
''' <summary>
''' Shows a tax result: the document's totals, its lines, the jurisdiction details of the selected
''' line, and any messages. A successful result sets gblTotalTax to its TotalTax; any other sets it
''' to gblTotalOriginalTax, so the caller writes back nothing.
''' </summary>
Public Class formGetTaxResult

    ''' <summary>
    ''' Protected so formGetTaxHistory can replace it in its OnLoad before it calls MyBase.OnLoad;
    ''' that call raises Load, so the Load handler below reads the replaced result.
    ''' </summary>
    Protected mResult As GetTaxResult

    Public Sub New(ByVal Result As GetTaxResult)
        InitializeComponent()
        mResult = Result
        ' The enum's names become the column headers, in declaration order. Each row built in the
        ' Load handler adds its values in that same order, so a change to TaxLineColumns or
        ' TaxDetailColumns must change the rows too.
        For Each Column As String In [Enum].GetNames(GetType(TaxLineColumns))
            lvLines.Columns.Add(Column, 90)
        Next
        For Each Column As String In [Enum].GetNames(GetType(TaxDetailColumns))
            lvDetails.Columns.Add(Column, 80)
        Next
    End Sub

    Private Sub formGetTaxResult_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before any check, so both early exits (no result, or an error result) leave the
        ' original tax in place.
        gblTotalTax = gblTotalOriginalTax
        If mResult Is Nothing Then
            lstMessages.Items.Add("No result was returned.")
            Exit Sub
        End If
        labelResult.Text = mResult.ResultCode.ToString
        For Each Message As Message In mResult.Messages
            lstMessages.Items.Add(Message.Severity.ToString & ": " & Message.Name & " - " & Message.Summary)
        Next
        ' Any level at or above Error stops here after the messages are listed; a warning still
        ' fills in the totals and lines.
        If mResult.ResultCode >= SeverityLevel.Error Then Exit Sub

        gblTotalTax = CDbl(mResult.TotalTax)
        labelDocCode.Text = mResult.DocCode
        labelDocType.Text = mResult.DocType.ToString
        labelDocDate.Text = mResult.DocDate.ToShortDateString
        labelDocStatus.Text = mResult.DocStatus.ToString
        labelTotalAmount.Text = Format(mResult.TotalAmount, "Standard")
        labelTotalTax.Text = Format(mResult.TotalTax, "Standard")
        For Each Line As TaxLine In mResult.TaxLines
            Dim Item As New ListViewItem(Line.No)
            Item.SubItems.Add(Line.Taxability.ToString)
            Item.SubItems.Add(Line.TaxCode)
            Item.SubItems.Add(Format(Line.Tax, "Standard"))
            Item.SubItems.Add(Line.BoundaryLevel.ToString)
            Item.SubItems.Add(Line.AccountingMethod)
            Item.SubItems.Add(Format(Line.Discount, "Standard"))
            Item.SubItems.Add(Line.ExemptCertId.ToString)
            Item.SubItems.Add(Format(Line.TaxCalculated, "Standard"))
            Item.SubItems.Add(Line.TaxIncluded.ToString)
            ' The row keeps its TaxLine so the selection handler can list that line's jurisdiction
            ' details.
            Item.Tag = Line
            lvLines.Items.Add(Item)
        Next
        ' Selecting the first row raises SelectedIndexChanged, which fills lvDetails without a
        ' click.
        If lvLines.Items.Count > 0 Then lvLines.Items(0).Selected = True
    End Sub

    Private Sub lvLines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLines.SelectedIndexChanged
        lvDetails.Items.Clear()
        ' A change of selection can raise this event while no row is selected, so the details stay
        ' cleared then.
        If lvLines.SelectedItems.Count = 0 Then Exit Sub
        ' Every row in lvLines comes from the Load handler, so each Tag holds a TaxLine.
        For Each Detail As TaxDetail In CType(lvLines.SelectedItems(0).Tag, TaxLine).TaxDetails
            Dim Item As New ListViewItem(Detail.JurisType.ToString)
            Item.SubItems.Add(Detail.JurisCode)
            Item.SubItems.Add(Detail.JurisName)
            Item.SubItems.Add(Format(Detail.Taxable, "Standard"))
            Item.SubItems.Add(Format(Detail.NonTaxable, "Standard"))
            Item.SubItems.Add(Format(Detail.Exemption, "Standard"))
            Item.SubItems.Add(Detail.Rate.ToString)
            Item.SubItems.Add(Detail.RateType)
            Item.SubItems.Add(Detail.Region)
            Item.SubItems.Add(Format(Detail.Tax, "Standard"))
            Item.SubItems.Add(Detail.TaxType.ToString)
            Item.SubItems.Add(Detail.TaxName)
            lvDetails.Items.Add(Item)
        Next
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOK.Click
        Me.Close()
    End Sub

End Class
End Namespace
