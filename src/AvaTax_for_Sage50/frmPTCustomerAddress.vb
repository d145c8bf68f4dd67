Namespace AvaTax_for_Sage50
''' <summary>
''' Validates each customer's bill-to and ship-to addresses (Customers and Address.dat).
''' </summary>
Public Class frmPTCustomerAddress

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Customers are read in key-0 order, and for each one its address records are found through
    ''' key 2 and read forward while they still belong to it, adding one row per record.
    ''' </summary>
    Protected Overrides Sub LoadAddresses()
        Dim CustomerConnection As New Btrieve, AddressConnection As New Btrieve
        Dim Customer As New Customers, Address As New Addresses
        If CustomerConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Customer, -2) <> bts.OK Then Exit Sub
        ' If Address.dat will not open, the customer file that is already open is closed before
        ' leaving.
        If AddressConnection.btOpen(gblSage50CompanyPath & "\" & ptf.Address, -2) <> bts.OK Then
            CustomerConnection.btClose()
            Exit Sub
        End If
        Customer.Initialize(CustomerConnection.ThreadIndex)
        Address.Initialize(AddressConnection.ThreadIndex)

        Dim Status As Integer = CustomerConnection.btGetFirst(0)
        Do While Status = bts.OK
            ' Key 2 is the customer number and the address type, as frmSetTaxcodes reads it.
            AddressConnection.SetKeyInt32(Customer.Index, 0)
            ' With the type part of the key set to 0, the seek starts at the customer's bill-to
            ' record and then moves up through its ship-to types.
            AddressConnection.SetKeyInt32(0, 4)
            Dim AddressStatus As Integer = AddressConnection.btGetGreaterThanOrEqual(2)
            ' The inner loop ends at end of file or at the first record of another customer.
            Do While AddressStatus = bts.OK AndAlso Address.CustomerRecordNumber = Customer.Index
                ' For example, type 0 gives Bill To and type 2 gives Ship To 2.
                Dim Type As String = If(Address.AddressTypeNumber = 0, "Bill To", "Ship To " & Address.AddressTypeNumber)
                AddAddress(Customer.CustomerID, Type, Address.AddressLine1, Address.AddressLine2, Address.City, Address.State, Address.ZIP, Address.Country)
                AddressStatus = AddressConnection.btGetNext(2)
            Loop
            Status = CustomerConnection.btGetNext(0)
        Loop
        AddressConnection.btClose()
        CustomerConnection.btClose()
    End Sub

End Class
End Namespace
