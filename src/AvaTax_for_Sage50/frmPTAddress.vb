Imports Avalara.AvaTax.Adapter
Imports Avalara.AvaTax.Adapter.AddressService

Namespace AvaTax_for_Sage50
''' <summary>
''' The address validation form that frmPTCompanyAddress, frmPTCustomerAddress and
''' frmPTVendorAddress share: it lists the company data's addresses that LoadAddresses gives, one
''' column per AddressColumns, and validates the selected rows (all rows when none is selected)
''' through the address service with the configured URL and credentials. Each validated address
''' is shown under its original with its TaxRegionId, in upper case when "Return results in
''' uppercase" is set; a row that fails shows the service's message. Nothing is written back.
''' </summary>
Public Class frmPTAddress
    Protected ptf As New PawCom2.PublicDefinitions.ptf
    Protected bts As New PawCom2.PublicDefinitions.bts

    ''' <summary>
    ''' Adds the addresses of its kind with AddAddress.
    ''' </summary>
    Protected Overridable Sub LoadAddresses()
    End Sub

    Protected Sub AddAddress(ByVal Parent As String, ByVal Type As String, ByVal Line1 As String, ByVal Line2 As String, ByVal City As String, ByVal Region As String, ByVal PostalCode As String, ByVal Country As String)
        Dim Item As New ListViewItem(New String() {Parent, Type, Line1, Line2, "", City, Region, PostalCode, Country, ""})
        Item.Tag = New Address With {.Line1 = Line1, .Line2 = Line2, .City = City, .Region = Region, .PostalCode = PostalCode, .Country = Country}
        lvAddresses.Items.Add(Item)
    End Sub

    Private Sub frmPTAddress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each Column As String In [Enum].GetNames(GetType(AddressColumns))
            lvAddresses.Columns.Add(Column, 95)
        Next
        LoadAddresses()
    End Sub

    Private Sub buttonValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonValidate.Click
        ' Rows shown by an earlier validation go first; then the originals asked for are validated.
        Dim Originals As New List(Of ListViewItem)
        For Each Item As ListViewItem In lvAddresses.Items
            If Item.Tag IsNot Nothing AndAlso (lvAddresses.SelectedItems.Count = 0 OrElse Item.Selected) Then Originals.Add(Item)
        Next
        For i As Integer = lvAddresses.Items.Count - 1 To 0 Step -1
            If lvAddresses.Items(i).Tag Is Nothing Then lvAddresses.Items.RemoveAt(i)
        Next

        Dim svc As New AddressSvc
        svc.Configuration.Url = gblAvalaraURL
        svc.Configuration.Security.Account = gblAvalaraAccount
        svc.Configuration.Security.License = gblAvalaraKey
        svc.Configuration.Security.UserName = gblAvalaraUsername
        svc.Configuration.Security.Password = gblAvalaraPassword
        svc.Configuration.RequestTimeout = gblAvaTaxRequestTimeout
        svc.Profile.Client = "AvaTax for Sage 50," & gblPluginVersion

        Util.PreMethodCall(Me, lblStatus)
        Try
            For Each Original As ListViewItem In Originals
                Dim Request As New ValidateRequest
                Request.Address = CType(Original.Tag, Address)
                Request.TextCase = If(gblReturnAddressInUppercase, TextCase.Upper, TextCase.Mixed)
                Dim Result As ValidateResult = svc.Validate(Request)
                Dim Row As ListViewItem
                If Result.ResultCode < SeverityLevel.Error AndAlso Result.Addresses.Count > 0 Then
                    Dim v As ValidAddress = Result.Addresses(0)
                    Row = New ListViewItem(New String() {"", "Validated", v.Line1, v.Line2, v.Line3, v.City, v.Region, v.PostalCode, v.Country, v.TaxRegionId.ToString})
                Else
                    Dim Text As String = If(Result.Messages.Count > 0, Result.Messages(0).Summary, Result.ResultCode.ToString)
                    Row = New ListViewItem(New String() {"", "Not validated", Text, "", "", "", "", "", "", ""})
                    Row.ForeColor = Color.Red
                End If
                lvAddresses.Items.Insert(Original.Index + 1, Row)
            Next
        Catch ex As Exception
            Util.ShowError(ex)
        Finally
            Util.PostMethodCall(Me, lblStatus)
        End Try
    End Sub

    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
