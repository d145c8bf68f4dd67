' STAND-IN for the WSE3 types (Microsoft.Web.Services3, not on this machine) that AccountSvc.vb
' uses: they carry the service address and the user name token to the account service stand-in.
Option Strict On
Option Explicit On

Namespace Microsoft.Web.Services3
Public Class SoapContext
    Public ReadOnly Property Credentials As New CredentialContext
End Class

Public Class CredentialContext
    Public ReadOnly Property Current As Security.CredentialSet = New Security.CredentialSet
    Public Sub SetCredentials(ByVal Credentials As Security.CredentialSet)
        _Current = Credentials
    End Sub
End Class
End Namespace

Namespace Microsoft.Web.Services3.Addressing
Public Class EndpointReference
    Public ReadOnly Property Address As Uri
    Public ReadOnly Property Via As Uri
    Public Sub New(ByVal Address As Uri, ByVal Via As Uri)
        _Address = Address
        _Via = Via
    End Sub
End Class
End Namespace

Namespace Microsoft.Web.Services3.Security
Public Class CredentialSet
    Private ReadOnly mTokens As New List(Of Object)
    Public Sub SetClientToken(Of T)(ByVal Token As T)
        mTokens.RemoveAll(Function(o) TypeOf o Is T)
        mTokens.Add(Token)
    End Sub
    Public Function GetClientToken(Of T As Class)() As T
        Return mTokens.OfType(Of T)().FirstOrDefault()
    End Function
End Class
End Namespace

Namespace Microsoft.Web.Services3.Security.Tokens
Public Enum PasswordOption
    SendNone
    SendHashed
    SendPlainText
End Enum

Public Class UsernameToken
    Public ReadOnly Property Username As String
    Public ReadOnly Property Password As String
    Public ReadOnly Property PasswordOption As PasswordOption
    Public Sub New(ByVal Username As String, ByVal Password As String, ByVal PasswordOption As PasswordOption)
        _Username = If(Username, "")
        _Password = If(Password, "")
        _PasswordOption = PasswordOption
    End Sub
End Class
End Namespace
