Namespace AvaTax_for_Sage50
''' <summary>
''' Wraps the account service proxy so that a caller supplies the service URL and credentials once
''' in the constructor and then looks up companies by code.
''' </summary>
Public Class AccountSvc
    Inherits Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.AccountSvcWse

    Private Function GetEndpoint(ByVal Url As String, ByVal path As String) As Microsoft.Web.Services3.Addressing.EndpointReference
        Dim soapUrl As String = Url
        Dim adapterUrl As String = Url

        If soapUrl.Trim.StartsWith("https://") Then
            soapUrl = soapUrl.Trim.Replace("https://", "http://")
        End If
        ' The trailing slash makes the path a segment under the URL rather than joined onto its
        ' last part.
        If Not soapUrl.EndsWith("/") Then soapUrl += "/"
        If Not adapterUrl.EndsWith("/") Then adapterUrl += "/"

        Return New Microsoft.Web.Services3.Addressing.EndpointReference(
            New Uri(soapUrl + path), New Uri(adapterUrl + path)
        )
    End Function

    Public Sub New(ByVal Url As String, ByVal userName As String, ByVal passWord As String)
        MyBase.New()

        Dim token As Microsoft.Web.Services3.Security.Tokens.UsernameToken = Nothing

        MyBase.Destination = GetEndpoint(Url, "Account/AccountSvc.asmx")

        ' If the token can't be built, the constructor stops with a VB error numbered
        ' vbObjectError + 1.
        Try
            token = New Microsoft.Web.Services3.Security.Tokens.UsernameToken(userName, passWord, Microsoft.Web.Services3.Security.Tokens.PasswordOption.SendPlainText)
        Catch ex As Exception
            Err.Raise(vbObjectError + 1, "AccountSvc", "Connection data error:" + vbNewLine + ex.Message)
        End Try

        Dim SoapAction As Microsoft.Web.Services3.SoapContext = MyBase.RequestSoapContext
        Dim RequestCredentials As Microsoft.Web.Services3.CredentialContext = SoapAction.Credentials

        Dim cs As New Microsoft.Web.Services3.Security.CredentialSet()
        cs.SetClientToken(Of Microsoft.Web.Services3.Security.Tokens.UsernameToken)(token)
        RequestCredentials.SetCredentials(cs)
        SoapAction.Credentials.SetCredentials(cs)

        ' This profile is stored in ProfileValue, so it belongs to this instance and goes with its
        ' later calls.
        Dim client As New Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.Profile
        client.Client = "AcctSvcFetchSample,1,0"
        client.Adapter = ""
        client.Name = ""
        client.Machine = Environment.MachineName()
        ProfileValue = client
    End Sub

    Public Function GetCompany(ByVal CompanyCode As String) As Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.Company
        Dim req As New Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.FetchRequest
        ' Asks for every field plus the related contacts, children and parent.
        req.Fields = "*,Contacts,Children,Parent"
        req.Filters = "CompanyCode='" + CompanyCode + "'"

        Dim Result As Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.CompanyFetchResult = MyBase.CompanyFetch(req)

        ' Returns Nothing on any non-success code or when no company matches; otherwise returns
        ' only the first match.
        If Result.ResultCode <> Avalara.AvaTax.Services.Proxies.Public.AccountSvcProxy.SeverityLevel.Success Then
            GetCompany = Nothing
        Else
            If Result.Companies.Length = 0 Then
                GetCompany = Nothing
            Else
                GetCompany = Result.Companies(0)
            End If
        End If
    End Function

End Class
End Namespace
