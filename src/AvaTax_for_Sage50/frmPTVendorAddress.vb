Namespace AvaTax_for_Sage50
''' <summary>
''' Validates each vendor's addresses (Vendors, and the Address.dat records of its vendor number).
''' </summary>
Public Class frmPTVendorAddress

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' For each vendor in key-0 order, the whole address file is stepped through from its first
    ''' record, adding those records whose vendor number matches, so Address.dat is read once per
    ''' vendor and record order does not matter.
    ''' </summary>
    Protected Overrides Sub LoadAddresses()
        Dim VendorConnection As New Btrieve, AddressConnection As New Btrieve
        Dim Vendor As New Vendors, Address As New Addresses
        If VendorConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Vendor, -2) <> bts.OK Then Exit Sub
        ' If Address.dat will not open, the vendor file is closed before leaving.
        If AddressConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Address, -2) <> bts.OK Then
            VendorConnection.btClose()
            Exit Sub
        End If
        Vendor.Initialize(VendorConnection.ThreadIndex)
        Address.Initialize(AddressConnection.ThreadIndex)

        Dim Status As Integer = VendorConnection.btGetFirst(0)
        Do While Status = bts.OK
            ' Vendor addresses are found by their vendor number, record by record.
            Dim AddressStatus As Integer = AddressConnection.btStepFirst()
            Do While AddressStatus = bts.OK
                If Address.VendorRecordNumber = Vendor.VendorIndex Then
                    ' The type label is the record's own description, not one built from its
                    ' number as the customer addresses are.
                    AddAddress(Vendor.VendorID, Address.AddressTypeDesc, Address.AddressLine1, Address.AddressLine2, Address.City, Address.State, Address.ZIP, Address.Country)
                End If
                AddressStatus = AddressConnection.btStepNext()
            Loop
            Status = VendorConnection.btGetNext(0)
        Loop
        AddressConnection.btClose()
        VendorConnection.btClose()
    End Sub

End Class
End Namespace
