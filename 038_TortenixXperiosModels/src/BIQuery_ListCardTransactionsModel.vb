' Holds one row of a BI query result for a card transaction, with its identifier and date, the
' debtor and pupil names, the activity and budget codes, and the amounts. It adds only
' data-contract-marked auto properties to BIQueryBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class BIQuery_ListCardTransactionsModel
    Inherits BIQueryBaseModel

    <DataMember()>
    Public Property CardTransaction As Guid = Guid.NewGuid

    <DataMember()>
    Public Property TransDate As Date = Date.Now

    <DataMember()>
    Public Property ApplicationRef As String = ""

    <DataMember()>
    Public Property DebtorTitle As String = ""

    <DataMember()>
    Public Property DebtorFirstName As String = ""

    <DataMember()>
    Public Property DebtorLastName As String = ""

    <DataMember()>
    Public Property PupilFirstName As String = Nothing

    <DataMember()>
    Public Property PupilLastName As String = Nothing


    <DataMember()>
    Public Property ActivityTypeDsc As String = Nothing

    <DataMember()>
    Public Property ActivityDsc As String = Nothing

    <DataMember()>
    Public Property ActivityCode As String = Nothing

    <DataMember()>
    Public Property BudgetCode As String = ""

    ''' <summary>
    ''' The three amounts are nullable decimals, so a missing amount stays Nothing instead of
    ''' reading as zero.
    ''' </summary>
    <DataMember()>
    Public Property Payment As Decimal?

    <DataMember()>
    Public Property LineValue As Decimal?

    <DataMember()>
    Public Property TransValue As Decimal?


    <DataMember()>
    Public Property PaymentTransactionRef As String = ""

End Class
