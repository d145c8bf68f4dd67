Namespace AvaTax_for_Sage50
''' <summary>
''' Validates the company's own address (CompanyInformation).
''' </summary>
Public Class frmPTCompanyAddress

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub LoadAddresses()
        Dim Connection As New Btrieve
        Dim Company As New CompanyInformation
        ' On a failed open the sub leaves with nothing added; no file is open yet, so nothing
        ' needs closing.
        If Connection.btOpen(gblSage50CompanyPath & "\" & ptf.CompanyInformation, -2) <> bts.OK Then Exit Sub
        Company.Initialize(Connection.ThreadIndex)
        ' Only the first record is read, so at most one address, labelled Company, is added.
        If Connection.btStepFirst(0) = bts.OK Then
            AddAddress(Company.CompanyName, "Company", Company.Address1, Company.Address2, Company.City, Company.State, Company.Zipcode, Company.Country)
        End If
        Connection.btClose()
    End Sub

End Class
End Namespace
