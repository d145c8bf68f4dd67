' Declares four enumerations for address, tax line, line and tax detail data, whose members take
' implicit integer values counting up from zero in declared order, so reordering members changes
' their values.
Namespace AvaTax_for_Sage50
Public Enum AddressColumns
    Parent
    Type
    Line1
    Line2
    Line3
    City
    Region
    PostalCode
    Country
    TaxRegionId
End Enum
#Region "Line and Detail Columns"
Public Enum TaxLineColumns
    No
    Taxability
    TaxCode
    Tax
    BoundaryLevel
    AccountingMethod
    Discount
    ExemptCertId
    TaxCalculated
    TaxIncluded
End Enum
''' <summary>
''' Friend keeps this enum visible only within its own assembly, unlike the three Public ones.
''' </summary>
Friend Enum LineColumns
    No
    RevAcct
    Qty
    ItemCode
    Description
    Amount
    TaxCode
End Enum

Public Enum TaxDetailColumns
    JurisType
    JurisCode
    JurisName
    Taxable
    NonTaxable
    Exemption
    Rate
    RateType
    Region
    Tax
    TaxType
    TaxName
End Enum

#End Region

End Namespace
