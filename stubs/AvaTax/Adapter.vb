' STAND-IN for the tax service's client library (Avalara.AvaTax.Adapter) and the service behind
' it, which are not on this machine: it answers in process, with no network. This file holds what
' the services share: results and messages, the configuration read from
' Avalara.AvaTax.Adapter.dll.config beside the program, the sign-in check and the rate table.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml

Namespace Avalara.AvaTax.Adapter

''' <summary>Ordered: the program tests ResultCode &gt;= Error.</summary>
Public Enum SeverityLevel
    Success = 0
    Warning = 1
    [Error] = 2
    Exception = 3
End Enum

Public Class Message
    Public Property Name As String = ""
    Public Property Severity As SeverityLevel = SeverityLevel.Error
    Public Property Summary As String = ""
    Public Property Details As String = ""
    Public Property RefersTo As String = ""
    Public Property Source As String = "AvaTax stand-in"
End Class

Public Class Messages
    Implements IEnumerable(Of Message)
    Private ReadOnly mItems As New List(Of Message)

    Public Sub Add(ByVal Item As Message)
        mItems.Add(Item)
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Message
        Get
            Return mItems(Index)
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return mItems.Count
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator(Of Message) Implements IEnumerable(Of Message).GetEnumerator
        Return mItems.GetEnumerator()
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mItems.GetEnumerator()
    End Function
End Class

Public Class BaseResult
    Public Property ResultCode As SeverityLevel = SeverityLevel.Success
    <Serialization.XmlIgnore>
    Public ReadOnly Property Messages As New Messages

    ''' <summary>Marks the result failed with one message.</summary>
    Public Sub Fail(ByVal Name As String, ByVal Summary As String, Optional ByVal RefersTo As String = "")
        ResultCode = SeverityLevel.Error
        Messages.Add(New Message With {.Name = Name, .Summary = Summary, .Details = Summary, .RefersTo = RefersTo})
    End Sub
End Class

Public Class PingResult
    Inherits BaseResult
    Public Property Version As String = ""
End Class

Public Class IsAuthorizedResult
    Inherits BaseResult
    Public Property Operations As String = ""
    Public Property Expires As Date
End Class

Public Class Profile
    Public Property Client As String = ""
    Public Property Adapter As String = ServiceBase.StandInVersion
    Public Property Machine As String = Environment.MachineName
    Public Property Name As String = ""
End Class

Public Class Security
    Public Property Account As String = ""
    Public Property License As String = ""
    Public Property UserName As String = ""
    Public Property Password As String = ""
End Class

Public Class Configuration
    Public Property Url As String = ""
    Public Property ViaUrl As String = ""
    Public Property RequestTimeout As Integer = 100
    Public ReadOnly Property Security As New Security
End Class

''' <summary>One region of the rate table: a state and a local jurisdiction.</summary>
Public Class Region
    Public Code As String, StateName As String, StateRate As Decimal
    Public LocalName As String, LocalRate As Decimal, FreightTaxed As Boolean, TaxRegionId As Integer
End Class

''' <summary>What TaxSvc and AddressSvc share: configuration, profile and sign-in.</summary>
Public MustInherit Class ServiceBase
    Public Const StandInVersion As String = "AvaTax stand-in 1.0"
    Public Const ConfigName As String = "Avalara.AvaTax.Adapter.dll.config"
    Public ReadOnly Property Configuration As New Configuration
    Public ReadOnly Property Profile As New Profile

    Protected Sub New(ByVal Name As String)
        Profile.Name = Name
        Dim path As String = DataFile(ConfigName)
        If Not File.Exists(path) Then Exit Sub
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        doc.Load(path)
        Dim req As XmlElement = TryCast(doc.SelectSingleNode("//RequestConfiguration"), XmlElement)
        If req IsNot Nothing Then
            Configuration.Url = req.GetAttribute("url")
            Dim timeout As Integer
            If Integer.TryParse(req.GetAttribute("requestTimeout"), timeout) Then Configuration.RequestTimeout = timeout
        End If
        With Configuration.Security
            .Account = Text(doc, "Account")
            .License = Text(doc, "License")
            .UserName = Text(doc, "UserName")
            .Password = Text(doc, "Password")
        End With
    End Sub

    Private Shared Function Text(ByVal doc As XmlDocument, ByVal Name As String) As String
        Dim node As XmlNode = doc.SelectSingleNode("//RequestSecurity/" & Name)
        Return If(node Is Nothing, "", node.InnerText.Trim)
    End Function

    ''' <summary>A file the stand-in ships beside the program.</summary>
    Public Shared Function DataFile(ByVal Name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Name)
    End Function

    ''' <summary>
    ''' The sign-in: a request needs a service address, an account and a license; any non-empty
    ''' values are accepted. False (and the result failed) when one is missing.
    ''' </summary>
    Protected Function SignIn(ByVal Result As BaseResult) As Boolean
        Dim missing As String = Nothing
        If String.IsNullOrWhiteSpace(Configuration.Url) Then
            missing = "URL"
        ElseIf String.IsNullOrWhiteSpace(Configuration.Security.Account) Then
            missing = "Account"
        ElseIf String.IsNullOrWhiteSpace(Configuration.Security.License) Then
            missing = "License"
        End If
        If missing Is Nothing Then Return True
        Result.Fail("AuthenticationException", "The request has no " & missing & ": set it under Configuration > Connection.", missing)
        Return False
    End Function

    ''' <summary>The rate table the stand-in ships (Rates.txt), by region code.</summary>
    Public Shared Function Regions() As Dictionary(Of String, Region)
        Dim table As New Dictionary(Of String, Region)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In File.ReadAllLines(DataFile("Rates.txt"))
            If line.Trim = "" OrElse line.StartsWith("#") Then Continue For
            Dim f As String() = line.Split(ControlChars.Tab)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            table(f(0)) = New Region With {.Code = f(0), .StateName = f(1), .StateRate = Decimal.Parse(f(2), inv),
                .LocalName = f(3), .LocalRate = Decimal.Parse(f(4), inv), .FreightTaxed = (f(5) = "yes"), .TaxRegionId = Integer.Parse(f(6))}
        Next
        Return table
    End Function
End Class
End Namespace
