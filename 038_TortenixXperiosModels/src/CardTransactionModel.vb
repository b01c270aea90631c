' Holds one card transaction: its value and date, card references and codes, masked card details,
' a status code and a refunded amount. Optional links to an invoice transaction, a payment
' schedule line and a parent card transaction are nullable Guids. They are stored as NULL-able
' text columns, and GetCreateSQLite indexes each one so related rows can be found by those keys.
' The constructor gives every string property a non-null value because all the matching columns
' are NOT NULL.
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Metadata
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core
Public Class CardTransactionModel
    Inherits ListBaseModel

    <DataMember>
    Public Property CardTransaction As Guid

    <DataMember>
    Public Property TransDate As Date

    ''' <summary>
    ''' This Decimal maps to the money column type in the schema.
    ''' </summary>
    <DataMember>
    Public Property TransValue As Decimal

    <DataMember>
    Public Property InvoiceTransID As Guid?

    <DataMember>
    Public Property PaymentScheduleLine As Guid?

    <DataMember>
    Public Property CardTransRef As String

    <DataMember>
    Public Property AuthorisationCode As String

    <DataMember>
    Public Property SecurityKey As String

    <DataMember>
    Public Property CustomerRef As String

    <DataMember>
    Public Property Last4Digits As String

    <DataMember>
    Public Property CardType As String

    <DataMember>
    Public Property Expires As String

    ''' <summary>
    ''' Holds one of the single-character codes in StatusEnum, which matches the nchar column.
    ''' </summary>
    <DataMember>
    Public Property Status As String

    ''' <summary>
    ''' Uses a class of string constants rather than an Enum because VB enums cannot hold String
    ''' values; Creating is C, Failed is F and Success is S.
    ''' </summary>
    Public Class StatusEnum
        Public Const Creating As String = "C"
        Public Const Failed As String = "F"
        Public Const Success As String = "S"
    End Class

    <DataMember>
    Public Property StatusDetail As String

    ''' <summary>
    ''' Nothing for a transaction without a parent. When set, the indexed ParentCardTransaction
    ''' column lets all rows that point at a given transaction be fetched by that transaction's key.
    ''' </summary>
    <DataMember>
    Public Property ParentCardTransaction As Guid?

    <DataMember>
    Public Property RefundedValue As Decimal

    <DataMember>
    Public Property IsDisputed As Boolean

    Public Sub New()
        MyBase.New()
        CardTransaction = Guid.NewGuid()
        TransDate = Date.Now
        TransValue = 0
        InvoiceTransID = Nothing
        PaymentScheduleLine = Nothing
        CardTransRef = ""
        AuthorisationCode = ""
        SecurityKey = ""
        CustomerRef = ""
        Last4Digits = ""
        CardType = ""
        Expires = ""
        ' New transactions start in the Creating state, C.
        Status = StatusEnum.Creating
        StatusDetail = ""
        ParentCardTransaction = Nothing
        RefundedValue = 0
    End Sub

    Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim ThisTable As String = "tblCardTransaction"
        If UseMasterDatabase Then
            ThisTable = ThisTable & "Master"
        End If
        Dim ret As New List(Of String)

        Dim SQL As New StringBuilder
        SQL.AppendLine("CREATE TABLE " & ThisTable & "(")
        SQL.AppendLine("  [CardTransaction] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        SQL.AppendLine("  [TransValue] [money]  Not NULL, ")
        SQL.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        SQL.AppendLine("  [PaymentScheduleLine] [text]  NULL, ")
        SQL.AppendLine("  [CardTransRef] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [AuthorisationCode] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [SecurityKey] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [CustomerRef] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Last4Digits] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [CardType] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Expires] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Status] [nchar]  Not NULL, ")
        SQL.AppendLine("  [StatusDetail] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ParentCardTransaction] [text]  NULL, ")
        SQL.AppendLine("  [RefundedValue] [money]  Not NULL, ")
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ret.Add(SQL.ToString)

        ' Three separate indexes follow, one for each optional link column, each named
        ' table_column, for example tblCardTransaction_InvoiceTransID.
        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_ParentCardTransaction On " & ThisTable & " (ParentCardTransaction)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_InvoiceTransID On " & ThisTable & " (InvoiceTransID)")
        ret.Add(SQL.ToString)

        SQL = New StringBuilder
        SQL.AppendLine("CREATE INDEX " & ThisTable & "_PaymentScheduleLine On " & ThisTable & " (PaymentScheduleLine)")
        ret.Add(SQL.ToString)

        ' Each table's registration is replaced rather than added to, so running the list twice
        ' still leaves one row.
        ret.Add("delete from tblSyncTables where TableName='" + ThisTable + "'")
        ret.Add("Insert into tblSyncTables values ('" + ThisTable + "',1)")

        Return ret
    End Function

End Class
