' STAND-IN for the tax service (Avalara.AvaTax.Adapter.TaxService), not on this machine. It
' computes tax in process from the rate table it ships (Rates.txt) and keeps invoices in a local
' store (Documents.xml in the user's application data folder) between runs.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml.Serialization
Imports Avalara.AvaTax.Adapter.AddressService

Namespace Avalara.AvaTax.Adapter.TaxService

Public Enum DocumentType
    Any = -1
    SalesOrder = 0
    SalesInvoice = 1
    PurchaseOrder = 2
    PurchaseInvoice = 3
    ReturnOrder = 4
    ReturnInvoice = 5
End Enum

Public Enum DocStatus
    Any = -1
    Temporary = 0
    Saved = 1
    Posted = 2
    Committed = 3
    Cancelled = 4
End Enum

Public Enum DetailLevel
    Summary
    Document
    Line
    Tax
    Diagnostic
End Enum

Public Enum CancelCode
    Unspecified
    PostFailed
    DocDeleted
    DocVoided
    AdjustmentCancelled
End Enum

Public Enum JurisdictionType
    Composite
    State
    County
    City
    Special
End Enum

Public Enum TaxType
    Sales
    Use
    ConsumerUse
End Enum

Public Enum BoundaryLevel
    Address
    Zip9
    Zip5
End Enum

Public Class Line
    Public Property No As String = ""
    Public Property ItemCode As String = ""
    Public Property Qty As Double
    Public Property Amount As Decimal
    Public Property RevAcct As String = ""
    Public Property TaxCode As String = ""
    Public Property Description As String = ""
End Class

Public Class GetTaxRequest
    Public Property CompanyCode As String = ""
    Public Property DocCode As String = ""
    Public Property DocDate As Date = Today
    Public Property DocType As DocumentType = DocumentType.SalesOrder
    Public Property OriginAddress As New Address
    Public Property DestinationAddress As New Address
    Public ReadOnly Property Lines As New List(Of Line)
    Public Property Discount As Decimal
    Public Property ExemptionNo As String = ""
    Public Property DetailLevel As DetailLevel = DetailLevel.Document
    Public Property CustomerCode As String = ""
    Public Property CustomerUsageType As String = ""
    Public Property SalespersonCode As String = ""
    Public Property PurchaseOrderNo As String = ""
    Public Property LocationCode As String = ""
    Public Property Commit As Boolean
End Class

Public Class TaxDetail
    Public Property JurisType As JurisdictionType
    Public Property JurisCode As String = ""
    Public Property JurisName As String = ""
    Public Property Taxable As Decimal
    Public Property NonTaxable As Decimal
    Public Property Exemption As Decimal
    Public Property Rate As Decimal
    Public Property RateType As String = "General"
    Public Property Region As String = ""
    Public Property Tax As Decimal
    Public Property TaxType As TaxType = TaxType.Sales
    Public Property TaxName As String = ""
End Class

Public Class TaxLine
    Public Property No As String = ""
    Public Property TaxCode As String = ""
    Public Property Taxability As Boolean
    Public Property Tax As Decimal
    Public Property TaxCalculated As Decimal
    Public Property Discount As Decimal
    Public Property BoundaryLevel As BoundaryLevel = BoundaryLevel.Zip5
    Public Property AccountingMethod As String = "Accrual"
    Public Property ExemptCertId As Integer
    Public Property TaxIncluded As Boolean
    Public Property TaxDetails As New List(Of TaxDetail)
End Class

Public Class GetTaxResult
    Inherits BaseResult
    Public Property DocCode As String = ""
    Public Property DocType As DocumentType
    Public Property DocDate As Date
    Public Property DocStatus As DocStatus = DocStatus.Temporary
    Public Property ReferenceCode As String = ""
    Public Property TotalAmount As Decimal
    Public Property TotalTax As Decimal
    Public Property TaxLines As New List(Of TaxLine)
End Class

Public Class PostTaxRequest
    Public Property CompanyCode As String = ""
    Public Property DocCode As String = ""
    Public Property DocType As DocumentType = DocumentType.SalesInvoice
    Public Property DocDate As Date
    Public Property TotalAmount As Decimal
    Public Property TotalTax As Decimal
    Public Property NewDocCode As String = ""
    Public Property Commit As Boolean
End Class

Public Class PostTaxResult
    Inherits BaseResult
End Class

Public Class CancelTaxRequest
    Public Property CompanyCode As String = ""
    Public Property DocCode As String = ""
    Public Property DocType As DocumentType = DocumentType.SalesInvoice
    Public Property CancelCode As CancelCode = CancelCode.Unspecified
End Class

Public Class CancelTaxResult
    Inherits BaseResult
End Class

Public Class GetTaxHistoryRequest
    Public Property CompanyCode As String = ""
    Public Property DocCode As String = ""
    Public Property DocType As DocumentType = DocumentType.SalesInvoice
    Public Property DetailLevel As DetailLevel = DetailLevel.Tax
End Class

Public Class GetTaxHistoryResult
    Inherits BaseResult
    Public Property GetTaxResult As GetTaxResult
End Class

Public Class ReconcileTaxHistoryRequest
    Public Property CompanyCode As String = ""
    Public Property DocStatus As DocStatus = DocStatus.Any
    Public Property DocType As DocumentType = DocumentType.Any
    Public Property StartDate As Date
    Public Property EndDate As Date
End Class

Public Class ReconcileTaxHistoryResult
    Inherits BaseResult
    Public ReadOnly Property GetTaxResults As New List(Of GetTaxResult)
    Public Property RecordCount As Integer
End Class

''' <summary>A stored document: the company's code and the result that made it.</summary>
Public Class StoredDocument
    Public Property CompanyCode As String = ""
    Public Property Result As GetTaxResult
End Class

Public Class TaxSvc
    Inherits ServiceBase

    Private Shared ReadOnly Operations As String() = {"Ping", "IsAuthorized", "GetTax", "PostTax", "CommitTax", "CancelTax", "GetTaxHistory", "ReconcileTaxHistory"}
    Private Shared ReadOnly StoreLock As New Object

    Public Sub New()
        MyBase.New("TaxSvc")
    End Sub

    Public Function Ping(ByVal Message As String) As PingResult
        Dim r As New PingResult
        If SignIn(r) Then r.Version = StandInVersion
        Return r
    End Function

    ''' <summary>The operations the stand-in supports among those asked (comma-separated).</summary>
    Public Function IsAuthorized(ByVal AskedOperations As String) As IsAuthorizedResult
        Dim r As New IsAuthorizedResult
        If Not SignIn(r) Then Return r
        Dim asked = AskedOperations.Split(","c).Select(Function(s) s.Trim).Where(Function(s) s <> "")
        r.Operations = String.Join(", ", asked.Where(Function(s) Operations.Contains(s, StringComparer.OrdinalIgnoreCase)))
        r.Expires = Today.AddYears(1)
        Return r
    End Function

    Private Shared Function Cents(ByVal Value As Decimal) As Decimal
        Return Math.Round(Value, 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Tax comes only from the destination region's row in Rates.txt, as one state and one city
    ''' jurisdiction; the origin address, document date, discount and item codes are not read,
    ''' unlike the real service.
    ''' </summary>
    Public Function GetTax(ByVal Request As GetTaxRequest) As GetTaxResult
        Dim r As New GetTaxResult With {.DocCode = Request.DocCode, .DocType = Request.DocType, .DocDate = Request.DocDate.Date}
        If Not SignIn(r) Then Return r
        Dim region As Region = Nothing
        Dim code As String = If(Request.DestinationAddress Is Nothing, "", If(Request.DestinationAddress.Region, "").Trim)
        If Not Regions().TryGetValue(code, region) Then
            r.Fail("AddressUnknownError", "The destination region '" & code & "' is not in the rate table.", "DestinationAddress")
            Return r
        End If
        ' Any non-empty usage type or exemption number exempts the whole document whatever its
        ' value, whereas the real service looks the code up.
        Dim exempt As Boolean = Not String.IsNullOrEmpty(Request.CustomerUsageType) OrElse Not String.IsNullOrEmpty(Request.ExemptionNo)
        For Each line As Line In Request.Lines
            Dim taxCode As String = If(line.TaxCode, "").ToUpperInvariant
            ' Only NT counts as non-taxable, and codes starting with FR count as freight; for
            ' example, code FR100 in a region whose freight column is not yes gives a non-taxable
            ' line.
            Dim taxable As Boolean = Not exempt AndAlso taxCode <> "NT" AndAlso (Not taxCode.StartsWith("FR") OrElse region.FreightTaxed)
            Dim tl As New TaxLine With {.No = line.No, .TaxCode = line.TaxCode, .Taxability = taxable}
            For Each j In {Tuple.Create(JurisdictionType.State, region.StateName, region.StateRate), Tuple.Create(JurisdictionType.City, region.LocalName, region.LocalRate)}
                Dim d As New TaxDetail With {.JurisType = j.Item1, .JurisName = j.Item2, .JurisCode = region.TaxRegionId & "-" & CInt(j.Item1),
                    .Region = region.Code, .Rate = j.Item3, .TaxName = region.Code & " " & j.Item1.ToString.ToUpperInvariant & " TAX"}
                If taxable Then
                    d.Taxable = line.Amount
                    d.Tax = Cents(line.Amount * j.Item3)
                ElseIf exempt Then
                    d.Exemption = line.Amount
                Else
                    d.NonTaxable = line.Amount
                End If
                tl.TaxDetails.Add(d)
                tl.Tax += d.Tax
            Next
            tl.TaxCalculated = tl.Tax
            r.TaxLines.Add(tl)
            r.TotalAmount += line.Amount
            r.TotalTax += tl.Tax
        Next
        ' Only sales and return invoices are stored; a purchase invoice is computed but not kept,
        ' though the real service records it.
        If Request.DocType = DocumentType.SalesInvoice OrElse Request.DocType = DocumentType.ReturnInvoice Then
            SyncLock StoreLock
                Dim store As List(Of StoredDocument) = Load()
                Dim old As StoredDocument = Find(store, Request.CompanyCode, Request.DocCode, Request.DocType)
                If old IsNot Nothing AndAlso old.Result.DocStatus = DocStatus.Committed Then
                    r.Fail("DocStatusError", "Document " & Request.DocCode & " is committed and cannot be changed.", "DocCode")
                    Return r
                End If
                r.DocStatus = If(Request.Commit, DocStatus.Committed, DocStatus.Saved)
                store.Remove(old)
                store.Add(New StoredDocument With {.CompanyCode = Request.CompanyCode, .Result = r})
                Save(store)
            End SyncLock
        End If
        Return r
    End Function

    ''' <summary>
    ''' Runs Work on the stored document named, then saves the store; a missing document fails the
    ''' result instead.
    ''' </summary>
    Private Function WithDocument(Of T As BaseResult)(ByVal r As T, ByVal Company As String, ByVal DocCode As String, ByVal DocType As DocumentType, ByVal Work As Action(Of List(Of StoredDocument), StoredDocument)) As T
        If Not SignIn(r) Then Return r
        SyncLock StoreLock
            Dim store As List(Of StoredDocument) = Load()
            Dim doc As StoredDocument = Find(store, Company, DocCode, DocType)
            If doc Is Nothing Then
                r.Fail("DocumentNotFoundError", "Document " & DocCode & " was not found.", "DocCode")
            Else
                Work(store, doc)
                Save(store)
            End If
        End SyncLock
        Return r
    End Function

    ''' <summary>
    ''' The request's TotalAmount, TotalTax and DocDate are not compared with the stored document,
    ''' which the real service does before posting.
    ''' </summary>
    Public Function PostTax(ByVal Request As PostTaxRequest) As PostTaxResult
        Dim r As New PostTaxResult
        Return WithDocument(r, Request.CompanyCode, Request.DocCode, Request.DocType,
            Sub(store, doc)
                If doc.Result.DocStatus = DocStatus.Committed Then
                    r.Fail("DocStatusError", "Document " & Request.DocCode & " is already committed.", "DocCode")
                    Exit Sub
                End If
                doc.Result.DocStatus = If(Request.Commit, DocStatus.Committed, DocStatus.Posted)
                If Not String.IsNullOrEmpty(Request.NewDocCode) Then doc.Result.DocCode = Request.NewDocCode
            End Sub)
    End Function

    ''' <summary>
    ''' DocVoided cancels a document and keeps it. DocDeleted removes it; a committed one is first
    ''' cancelled, and removed by the next DocDeleted.
    ''' </summary>
    Public Function CancelTax(ByVal Request As CancelTaxRequest) As CancelTaxResult
        Return WithDocument(New CancelTaxResult, Request.CompanyCode, Request.DocCode, Request.DocType,
            Sub(store, doc)
                If Request.CancelCode = CancelCode.DocDeleted AndAlso doc.Result.DocStatus <> DocStatus.Committed Then
                    store.Remove(doc)
                Else
                    doc.Result.DocStatus = DocStatus.Cancelled
                End If
            End Sub)
    End Function

    ''' <summary>
    ''' DetailLevel is ignored, and the whole stored result is returned, unlike the real service,
    ''' which trims it to the level asked.
    ''' </summary>
    Public Function GetTaxHistory(ByVal Request As GetTaxHistoryRequest) As GetTaxHistoryResult
        Dim r As New GetTaxHistoryResult
        Return WithDocument(r, Request.CompanyCode, Request.DocCode, Request.DocType, Sub(store, doc) r.GetTaxResult = doc.Result)
    End Function

    Public Function ReconcileTaxHistory(ByVal Request As ReconcileTaxHistoryRequest) As ReconcileTaxHistoryResult
        Dim r As New ReconcileTaxHistoryResult
        If Not SignIn(r) Then Return r
        SyncLock StoreLock
            For Each doc As StoredDocument In Load()
                Dim d As GetTaxResult = doc.Result
                If String.Equals(doc.CompanyCode, Request.CompanyCode, StringComparison.OrdinalIgnoreCase) AndAlso
                   d.DocDate >= Request.StartDate.Date AndAlso d.DocDate <= Request.EndDate.Date AndAlso
                   (Request.DocStatus = DocStatus.Any OrElse d.DocStatus = Request.DocStatus) AndAlso
                   (Request.DocType = DocumentType.Any OrElse d.DocType = Request.DocType) Then
                    r.GetTaxResults.Add(d)
                End If
            Next
        End SyncLock
        r.RecordCount = r.GetTaxResults.Count
        Return r
    End Function

    ' --- the store of documents ---

    Private Shared Function Find(ByVal Store As List(Of StoredDocument), ByVal Company As String, ByVal DocCode As String, ByVal DocType As DocumentType) As StoredDocument
        Return Store.FirstOrDefault(Function(s) String.Equals(s.CompanyCode, Company, StringComparison.OrdinalIgnoreCase) AndAlso
                                        s.Result.DocCode = DocCode AndAlso (DocType = DocumentType.Any OrElse s.Result.DocType = DocType))
    End Function

    Private Shared ReadOnly Serializer As New XmlSerializer(GetType(List(Of StoredDocument)))

    Private Shared Function StorePath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AvaTaxStandIn", "Documents.xml")
    End Function

    Private Shared Function Load() As List(Of StoredDocument)
        If Not File.Exists(StorePath()) Then Return New List(Of StoredDocument)
        Using s As FileStream = File.OpenRead(StorePath())
            Return DirectCast(Serializer.Deserialize(s), List(Of StoredDocument))
        End Using
    End Function

    Private Shared Sub Save(ByVal Store As List(Of StoredDocument))
        Directory.CreateDirectory(Path.GetDirectoryName(StorePath()))
        Using s As FileStream = File.Create(StorePath())
            Serializer.Serialize(s, Store)
        End Using
    End Sub
End Class
End Namespace
