' STAND-IN for the account service proxy (Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy),
' not on this machine. It answers from the companies and tax codes it ships (AccountData.txt); the
' user name and password come from the WSE3 UsernameToken that AccountSvc.New sets.
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports Microsoft.Web.Services3.Security.Tokens

Namespace Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy

Public Enum SeverityLevel
    Success
    Warning
    [Error]
    Exception
End Enum

Public Class Message
    Inherits Avalara.AvaTax.Adapter.Message
End Class

Public Class BaseResult
    Public Property ResultCode As SeverityLevel = SeverityLevel.Success
    Public Property Messages As Message() = New Message() {}

    Friend Sub Fail(ByVal Name As String, ByVal Summary As String)
        ResultCode = SeverityLevel.Error
        Messages = {New Message With {.Name = Name, .Summary = Summary, .Details = Summary, .Source = "AccountSvc stand-in"}}
    End Sub
End Class

Public Class IsAuthorizedResult
    Inherits BaseResult
    Public Property Operations As String = ""
    Public Property Expires As Date
End Class

Public Class Profile
    Inherits Avalara.AvaTax.Adapter.Profile
End Class

Public Class FetchRequest
    Public Property Fields As String = ""
    Public Property Filters As String = ""
End Class

Public Class Company
    Public Property CompanyCode As String = ""
    Public Property CompanyName As String = ""
End Class

Public Class TaxCode
    Public Property TaxCodeValue As String = ""
    Public Property Description As String = ""
    Public Property IsActive As Boolean
End Class

Public Class CompanyFetchResult
    Inherits BaseResult
    Public Property Companies As Company() = New Company() {}
    Public Property RecordCount As Integer
End Class

Public Class TaxCodeFetchResult
    Inherits BaseResult
    Public Property TaxCodes As TaxCode() = New TaxCode() {}
    Public Property RecordCount As Integer
End Class

Public Class AccountSvcWse
    Public Property Destination As Microsoft.Web.Services3.Addressing.EndpointReference
    Public ReadOnly Property RequestSoapContext As New Microsoft.Web.Services3.SoapContext
    Public Property ProfileValue As Profile

    ''' <summary>Refuses a request without a user name and password.</summary>
    Private Function SignIn(ByVal Result As BaseResult) As Boolean
        Dim token As UsernameToken = RequestSoapContext.Credentials.Current.GetClientToken(Of UsernameToken)()
        If token Is Nothing OrElse token.Username = "" OrElse token.Password = "" Then
            Result.Fail("AuthenticationException", "The account service needs a user name and password: set them under Configuration > Connection.")
            Return False
        End If
        Return True
    End Function

    Public Function IsAuthorized(ByVal Operations As String) As IsAuthorizedResult
        Dim r As New IsAuthorizedResult
        ' Any non-empty user name and password is accepted, and the operations asked are echoed
        ' back with an expiry one year from today; the real service checks the credentials and the
        ' account's rights.
        If SignIn(r) Then
            r.Operations = Operations
            r.Expires = Today.AddYears(1)
        End If
        Return r
    End Function

    ''' <summary>Filter CompanyCode='X' (a leading apostrophe is tolerated).</summary>
    Public Function CompanyFetch(ByVal Request As FetchRequest) As CompanyFetchResult
        Dim r As New CompanyFetchResult
        If Not SignIn(r) Then Return r
        ' Any filter text that is not a CompanyCode match is ignored here, so every company in the
        ' file is returned, whereas the real service applies the filter.
        Dim m As Match = Regex.Match(If(Request.Filters, ""), "CompanyCode\s*=\s*'([^']*)'", RegexOptions.IgnoreCase)
        r.Companies = Rows("company").Where(Function(f) Not m.Success OrElse String.Equals(f(1), m.Groups(1).Value, StringComparison.OrdinalIgnoreCase)).
            Select(Function(f) New Company With {.CompanyCode = f(1), .CompanyName = f(2)}).ToArray
        r.RecordCount = r.Companies.Length
        Return r
    End Function

    ''' <summary>Filter IsActive=true keeps the active codes; no filter gives all.</summary>
    Public Function TaxCodeFetch(ByVal Request As FetchRequest) As TaxCodeFetchResult
        Dim r As New TaxCodeFetchResult
        If Not SignIn(r) Then Return r
        Dim activeOnly As Boolean = Regex.IsMatch(If(Request.Filters, ""), "IsActive\s*=\s*true", RegexOptions.IgnoreCase)
        r.TaxCodes = Rows("taxcode").Select(Function(f) New TaxCode With {.TaxCodeValue = f(1), .Description = f(2), .IsActive = (f(3) = "true")}).
            Where(Function(t) t.IsActive OrElse Not activeOnly).ToArray
        r.RecordCount = r.TaxCodes.Length
        Return r
    End Function

    Private Shared Function Rows(ByVal Kind As String) As IEnumerable(Of String())
        Return IO.File.ReadAllLines(Avalara.AvaTax.Adapter.ServiceBase.DataFile("AccountData.txt")).
            Select(Function(l) l.Split(ControlChars.Tab)).Where(Function(f) f(0) = Kind)
    End Function
End Class
End Namespace
