' Carries the journal fields of LKDLJournalModel, with every property marked DataMember for
' serialization, but omits the Archive flag and the ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncDLJournalModel
    Inherits BaseModel

    <DataMember>
    Public Property TransID As Guid
    <DataMember>
    Public Property TransDate As Date
    <DataMember>
    Public Property TransNo As Integer
    ''' <summary>
    ''' Boolean, so it is False unless set.
    ''' </summary>
    <DataMember>
    Public Property RequiresFinanceSync As Boolean
    <DataMember>
    Public Property TransValue As Decimal
    <DataMember>
    Public Property Narrative As String
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property InvoiceTransID As Guid
    <DataMember>
    Public Property CreatedBy As Guid

End Class
