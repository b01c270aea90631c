Imports System.Text
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Deposit record. It inherits ListBaseModel, and its table has no Archive column, unlike the
''' record card tables.
''' </summary>
Public Class DepositModel
    Inherits ListBaseModel

#Region "Model Properties"


    ''' <summary>
    ''' Gets or sets the TransID
    ''' </summary>
    <DataMember()>
    Public Property TransID As Guid



    ''' <summary>
    ''' Gets or sets the TransDate
    ''' </summary>
    <DataMember()>
    Public Property TransDate As Date


    ''' <summary>
    ''' Gets or sets the TransValue
    ''' </summary>
    <DataMember()>
    Public Property TransValue As Decimal


    ''' <summary>
    ''' Gets or sets the ReceiptType
    ''' </summary>
    <DataMember()>
    Public Property ReceiptType As Byte


    ''' <summary>
    ''' Gets or sets the Narrative
    ''' </summary>
    <DataMember()>
    Public Property Narrative As String



    ''' <summary>
    ''' Gets or sets the Debtor
    ''' </summary>
    <DataMember()>
    Public Property Debtor As Guid


    ''' <summary>
    ''' Gets or sets the SourceType
    ''' </summary>
    <DataMember()>
    Public Property SourceType As Byte


    ''' <summary>
    ''' Gets or sets the SourceID
    ''' </summary>
    <DataMember()>
    Public Property SourceID As Guid?


    ''' <summary>
    ''' Gets or sets the Card Transaction
    ''' </summary>
    <DataMember()>
    Public Property CardTransaction As Guid?

    ''' <summary>
    ''' Gets or sets the RefundDate
    ''' </summary>
    <DataMember()>
    Public Property RefundDate As Date?

    ''' <summary>
    ''' Gets or sets the Refund Card Transaction
    ''' </summary>
    <DataMember()>
    Public Property RefundCardTransaction As Guid?


#End Region


#Region "Constructors and Destructors"


    ''' <summary>
    ''' Starts as an unlinked cash deposit of zero with no refund.
    ''' </summary>
    Sub New()

        'Init Values
        TransID = Guid.NewGuid
        ' Uses local time, not UTC.
        TransDate = Date.Now
        TransValue = 0
        ReceiptType = ReceiptTypeEnum.Cash
        Narrative = ""
        ' Guid.Empty satisfies the Not NULL Debtor column, so a deposit saved without a debtor is
        ' not rejected by the table.
        Debtor = Guid.Empty
        SourceType = 0
        ' These nullable values map to the NULL columns of the table, and Nothing is stored as
        ' NULL.
        SourceID = Nothing
        CardTransaction = Nothing
        RefundDate = Nothing
        RefundCardTransaction = Nothing

    End Sub


#End Region

#Region "SQLite Create Table"

    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

        'Get the Table name
        Dim xTableName As String = "tblDeposit"

        'Add the master if the flag is there
        If UseMasterDatabase Then
            xTableName &= "Master"
        End If

        'Return Value
        Dim xReturnValue As New List(Of String)

        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & xTableName & "(")
        sSQL.AppendLine("  [TransID] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [TransDate] [datetime]  Not NULL, ")
        ' Under SQLite type affinity rules, a declared type of money gets NUMERIC affinity.
        sSQL.AppendLine("  [TransValue] [money]  Not NULL, ")
        sSQL.AppendLine("  [ReceiptType] [tinyint]  Not NULL, ")
        sSQL.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [Debtor] [text]  Not NULL, ")
        sSQL.AppendLine("  [SourceType] [tinyint]  Not NULL, ")
        sSQL.AppendLine("  [SourceID] [text]  NULL, ")
        sSQL.AppendLine("  [CardTransaction] [text]  NULL, ")
        sSQL.AppendLine("  [RefundDate] [datetime]  NULL, ")
        sSQL.AppendLine("  [RefundCardTransaction] [text]  NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        xReturnValue.Add(sSQL.ToString)

        'Add the Indexes if needed
        sSQL = New StringBuilder
        ' These indexes support lookups by the card payment, the refund card payment and the
        ' debtor.
        sSQL.AppendLine("CREATE INDEX " & xTableName & "_RefundCardTransaction On " & xTableName & " (RefundCardTransaction)")
        xReturnValue.Add(sSQL.ToString)

        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & xTableName & "_CardTransaction On " & xTableName & " (CardTransaction)")
        xReturnValue.Add(sSQL.ToString)

        sSQL = New StringBuilder
        sSQL.AppendLine("CREATE INDEX " & xTableName & "_Debtor On " & xTableName & " (Debtor)")
        xReturnValue.Add(sSQL.ToString)


        'Setup the Table for Syncronisation
        xReturnValue.Add("delete from tblSyncTables where TableName='" & xTableName & "'")
        ' The delete just before this insert keeps one registration row per table.
        xReturnValue.Add("Insert into tblSyncTables values ('" & xTableName & "',1)")

        'Return Value
        Return xReturnValue

    End Function

#End Region


#Region "Enumeration"

    ''' <summary>
    ''' Enumeration for Receipt Type
    ''' </summary>
    Enum ReceiptTypeEnum
        ''' <summary>
        ''' These are stored as tinyint values. The gap before 4 must be kept, and renumbering
        ''' changes saved rows.
        ''' </summary>
        <Description("Cash")> Cash = 0
        <Description("Cheque")> Cheque = 1
        <Description("Online")> Online = 4
    End Enum

#End Region

End Class
