Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.TaxService

Namespace AvaTax_for_Sage50
''' <summary>
''' Shows the service's stored document for gblSelectedDocumentCode of the company, as
''' formGetTaxResult shows a tax result. A failed lookup shows its messages.
''' </summary>
Public Class formGetTaxHistory

    Public Sub New()
        MyBase.New(Nothing)
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim Request As New GetTaxHistoryRequest
        Request.CompanyCode = gblSage50CompanyCode
        Request.DocCode = gblSelectedDocumentCode
        Request.DocType = DocumentType.SalesInvoice
        Request.DetailLevel = DetailLevel.Tax

        Dim taxSvc As New TaxSvc()
        CType(Owner, formMain).SetConfig(taxSvc)
        Dim History As GetTaxHistoryResult = taxSvc.GetTaxHistory(Request)
        If History.ResultCode = SeverityLevel.Success Then
            mResult = History.GetTaxResult
        Else
            ' The failure is shown through a result that carries its messages.
            mResult = New GetTaxResult With {.DocCode = gblSelectedDocumentCode, .ResultCode = History.ResultCode}
            For Each Message As Message In History.Messages
                mResult.Messages.Add(Message)
            Next
        End If
        MyBase.OnLoad(e)
    End Sub

End Class
End Namespace
