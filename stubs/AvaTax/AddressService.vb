' STAND-IN for the address service (Avalara.AvaTax.Adapter.AddressService), not on this machine.
' It normalizes an address and gives its tax region from the rate table it ships (Rates.txt).
Option Strict On
Option Explicit On

Namespace Avalara.AvaTax.Adapter.AddressService

Public Class Address
    Public Property Line1 As String = ""
    Public Property Line2 As String = ""
    Public Property Line3 As String = ""
    Public Property City As String = ""
    Public Property Region As String = ""
    Public Property PostalCode As String = ""
    Public Property Country As String = ""
    Public Property TaxRegionId As Integer
End Class

Public Class ValidAddress
    Inherits Address
End Class

Public Enum TextCase
    [Default]
    Upper
    Mixed
End Enum

Public Class ValidateRequest
    Public Property Address As New Address
    Public Property TextCase As TextCase = TextCase.Default
End Class

Public Class ValidateResult
    Inherits BaseResult
    Public ReadOnly Property Addresses As New List(Of ValidAddress)
End Class

Public Class AddressSvc
    Inherits ServiceBase

    Public Sub New()
        MyBase.New("AddressSvc")
    End Sub

    ''' <summary>
    ''' Needs a city and region, or a postal code, and a region the rate table knows. The address
    ''' comes back trimmed, with single spaces, the region and country in capitals, and all of it in
    ''' capitals when TextCase is Upper.
    ''' </summary>
    Public Function Validate(ByVal Request As ValidateRequest) As ValidateResult
        Dim r As New ValidateResult
        If Not SignIn(r) Then Return r
        Dim a As Address = Request.Address
        Dim v As New ValidAddress With {.Line1 = Tidy(a.Line1), .Line2 = Tidy(a.Line2), .Line3 = Tidy(a.Line3), .City = Tidy(a.City),
            .Region = Tidy(a.Region).ToUpperInvariant, .PostalCode = Tidy(a.PostalCode), .Country = Tidy(a.Country).ToUpperInvariant}
        If (v.City = "" OrElse v.Region = "") AndAlso v.PostalCode = "" Then
            r.Fail("AddressRangeError", "The address needs a city and region, or a postal code.", "Address")
            Return r
        End If
        Dim region As Region = Nothing
        If Not Regions().TryGetValue(v.Region, region) Then
            r.Fail("RegionCodeError", "Region '" & v.Region & "' is not known.", "Address.Region")
            Return r
        End If
        If v.Country = "" OrElse v.Country = "USA" Then v.Country = "US"
        v.TaxRegionId = region.TaxRegionId
        If Request.TextCase = TextCase.Upper Then
            v.Line1 = v.Line1.ToUpperInvariant : v.Line2 = v.Line2.ToUpperInvariant : v.Line3 = v.Line3.ToUpperInvariant
            v.City = v.City.ToUpperInvariant
        End If
        r.Addresses.Add(v)
        Return r
    End Function

    Private Shared Function Tidy(ByVal Text As String) As String
        Return String.Join(" ", If(Text, "").Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
    End Function
End Class
End Namespace
