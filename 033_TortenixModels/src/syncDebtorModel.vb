Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Core
Imports System
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

''' <summary>
''' Base Sync Debtor model
''' </summary>
Public Class syncDebtorModel
    Inherits BaseModel

    ''' <summary>
    ''' Debtor
    ''' </summary>
    <DataMember>
    Public Property Debtor As Guid

    ''' <summary>
    ''' AccountNo
    ''' </summary>
    <DataMember>
    Public Property AccountNo As String

    ''' <summary>
    ''' DebtorStatus
    ''' </summary>
    <DataMember>
    Public Property DebtorStatus As String

    ''' <summary>
    ''' DebtAllowance
    ''' </summary>
    <DataMember>
    Public Property DebtAllowance As Boolean

    ''' <summary>
    ''' DebtAllowanceDate
    ''' </summary>
    <DataMember>
    Public Property DebtAllowanceDate As System.Nullable(Of DateTime)

    ''' <summary>
    ''' DebtAllowanceNotes
    ''' </summary>
    <DataMember>
    Public Property DebtAllowanceNotes As String

    ''' <summary>
    ''' DDStartDate
    ''' </summary>
    <DataMember>
    Public Property DDStartDate As System.Nullable(Of DateTime)

    ''' <summary>
    ''' DDSortCode
    ''' </summary>
    <DataMember>
    Public Property DDSortCode As String

    ''' <summary>
    ''' DDAccountNo
    ''' </summary>
    <DataMember>
    Public Property DDAccountNo As String

    ''' <summary>
    ''' DDAccountName
    ''' </summary>
    <DataMember>
    Public Property DDAccountName As String

    ''' <summary>
    ''' DDAmount
    ''' </summary>
    <DataMember>
    Public Property DDAmount As Decimal

    ''' <summary>
    ''' DDRef
    ''' </summary>
    <DataMember>
    Public Property DDRef As String

    ''' <summary>
    ''' GiftAidAgreementDate
    ''' </summary>
    <DataMember>
    Public Property GiftAidAgreementDate As System.Nullable(Of DateTime)

    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember>
    Public Property Archive As Boolean

    ''' <summary>
    ''' ArchivedDate
    ''' </summary>
    <DataMember>
    Public Property ArchivedDate As System.Nullable(Of DateTime)

End Class
