' Declares enums whose members, numbered from zero in declaration order, name column positions for
' address, line, tax detail and tax line data, plus a packed version structure for unmanaged
' calls.
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Namespace AvaTax_for_Peachtree

''' <summary>
''' Parent is 0 and TaxRegionId is 9, so inserting or reordering members shifts every later column
''' index.
''' </summary>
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

''' <summary>
''' Pack:=1 removes padding and Ansi marshals each Char as one byte, so the fields take 3 x (2+2+1)
''' = 15 bytes in order.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Ansi)> _
Public Structure BTR_VERSION
   Dim LocalClientVersion As Short
   Dim LocalClientRevision As Short
   Dim LocalClientID As Char
   Dim LocalServerVersion As Short
   Dim LocalServerRevision As Short
   Dim LocalServerID As Char
   Dim RemoteServerVersion As Short
   Dim RemoteServerRevision As Short
   Dim RemoteServerID As Char
End Structure

Enum LineColumns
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

End Namespace
