' Carries the same invoice fields as LKDLInvoiceModel, each marked DataMember for data contract
' serialization, but has no Archive flag and no ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDLInvoiceModel
    Inherits BaseModel

    <DataMember>
    Public Property TransID As Guid
    <DataMember>
    Public Property TransNo As Integer
    <DataMember>
    Public Property TransDate As Date
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property TransValue As Decimal
    <DataMember>
    Public Property PaidValue As Decimal
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property OrderNo As String
    <DataMember>
    Public Property InvoiceHeading As String
    ''' <summary>
    ''' AcademicYear and InvoiceType are nullable, so either may be Nothing.
    ''' </summary>
    <DataMember>
    Public Property AcademicYear As Guid?
    <DataMember>
    Public Property InvoiceType As Byte?


End Class
