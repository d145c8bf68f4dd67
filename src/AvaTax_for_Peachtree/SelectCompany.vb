' Wraps the company selection form for COM callers, and each member forwards to the single form
' created with the object. Path, IniPath, Icon and Location pass values to the form, ShowDialog
' shows it modally, and CompanyPath, CompanyName and CompanyVersion read its fields back. Dispose
' closes the form once.
Option Strict On
Option Explicit On
Option Infer On

Namespace AvaTax_for_Peachtree
<ComClass("EBC77927-1964-46d8-9F5E-1569922EA125", "7E375ED8-E59E-4ce3-9FCA-E8B315FE430B", "809CC139-05DF-4e36-A6D3-D99B3E9646DC")> _
Public Class SelectCompany
    Implements IDisposable

    Private frmMain As New frmSelectCompany
    Private disposed As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

#Region "IDisposable Support"
    ' IDisposable
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only the first call closes the form; repeated Dispose calls do nothing further.
    ''' </summary>
    Private Overloads Sub Dispose(ByVal Disposing As Boolean)
        If Not Me.disposed Then
            If Disposing Then
                frmMain.Close()
            End If
        End If
        Me.disposed = True
    End Sub

#End Region

    Public Function ShowDialog() As Short
        frmMain.ShowDialog()
        ' The return value is always 1, however the user left the dialog.
        ShowDialog = 1
    End Function

    Public Property CompanyPath() As String
        Get
            CompanyPath = frmMain.Path
        End Get
        Set(ByVal Value As String)
            ' A trailing separator is appended when missing, e.g. C:\Data becomes C:\Data\ while
            ' C:/Data/ is kept as is.
            Dim strPath As String = Value
            'Make sure the path ends with a directory separator
            If strPath.EndsWith("\") = False And strPath.EndsWith("/") = False Then
                strPath = strPath & "\"
            End If
            frmMain.Path = strPath
        End Set
    End Property

    Public ReadOnly Property CompanyName() As String
        Get
            CompanyName = frmMain.NameOfCompany
        End Get
    End Property

    Public ReadOnly Property CompanyVersion As String
        Get
            CompanyVersion = frmMain.CompanyVersion
        End Get
    End Property

    Public WriteOnly Property Icon As String
        Set(value As String)
            frmMain.FormIcon = value
        End Set
    End Property

    Public WriteOnly Property IniPath As String
        Set(value As String)
            frmMain.IniPath = value
        End Set
    End Property

    Public Sub Location(hWnd As IntPtr, left As Integer, top As Integer)
        'Shift the form an amt (pixels) from the hWnd upper left

        Dim lpRect As New NativeMethods.RECT

        ' Offsets are from the window's screen rectangle, e.g. a window at (100, 50) with left 20
        ' and top 30 places the form at (120, 80).
        NativeMethods.GetWindowRect(hWnd, lpRect)
        Dim x As Integer = lpRect.Left + left
        Dim y As Integer = lpRect.Top + top

        frmMain.FormLocation(x, y)


        Return

    End Sub
End Class
End Namespace
