' STAND-IN for the PawCom2 library's licence check (its licence server is not on this machine).
' Like a licence server that cannot be reached or does not know the application, it always
' refuses: IsAuthorized3P stays False whatever is asked.
Option Strict On
Option Explicit On

Namespace AvaTax_for_Peachtree
Public Class Registration
    Private mAuthorized As Boolean = False

    Public Sub sb_CheckAuthorization(ByVal ApplicationID As String, ByVal AuthorizationKey As String)
        mAuthorized = False
    End Sub

    Public ReadOnly Property IsAuthorized3P As Boolean
        Get
            Return mAuthorized
        End Get
    End Property
End Class
End Namespace
