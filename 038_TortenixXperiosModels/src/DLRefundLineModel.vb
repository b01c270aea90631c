Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text

''' <summary>
''' Model represents a DLRefundLine record within the database
''' </summary>
Public Class DLRefundLineModel
    Inherits Core.ListBaseModel

#Region "Constructors"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    '''<Summary>
    ''' Gets or sets the TransLineID
    '''</Summary>
    <DataMember()>
    Public Property TransLineID As Guid = Guid.NewGuid
    '''<Summary>
    ''' Gets or sets the TransID
    '''</Summary>
    <DataMember()>
    Public Property TransID As Guid = Guid.Empty
    '''<Summary>
    ''' Gets or sets the RefundType
    '''</Summary>
    <DataMember()>
    Public Property RefundType As Byte = Nothing
    '''<Summary>
    ''' Gets or sets the CardTransaction
    '''</Summary>
    <DataMember()>
    Public Property CardTransaction As Guid? = Nothing
    '''<Summary>
    ''' Gets or sets the ManualRef
    '''</Summary>
    <DataMember()>
    Public Property ManualRef As String = ""
    '''<Summary>
    ''' Gets or sets the TransValue
    '''</Summary>
    <DataMember()>
    Public Property TransValue As Decimal = Nothing
#End Region

#Region "Types"
    ''' <summary>
    ''' RefundType is declared "= Nothing", which makes it a Byte of 0, so new lines start as
    ''' None. The value is stored in a tinyint column, so these numbers must stay fixed.
    ''' </summary>
    Public Enum RefundTypeEnum
        <Description("None")> None = 0
        <Description("Card")> Card = 1
        <Description("Other")> Other = 2
        <Description("Failed")> Failed = 3
    End Enum
#End Region

    ''' <summary>
    ''' Gets the SQLite table creation command
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' The table name is "tblDLRefundLine", or "tblDLRefundLineMaster" when
        ' UseMasterDatabase is True.
        Dim TableName As String = "tblDLRefundLine"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim Response As New List(Of String)

        Dim S As StringBuilder = New StringBuilder()
        S.AppendLine("CREATE TABLE " & TableName & "(")
        ' Each line is keyed by its own TransLineID. TransID is not unique, so many refund
        ' lines can share one parent transaction.
        S.AppendLine("  [TransLineID] [text]  Not NULL Primary Key, ")
        S.AppendLine("  [TransID] [text]  Not NULL, ")
        S.AppendLine("  [RefundType] [tinyint]  Not NULL, ")
        S.AppendLine("  [CardTransaction] [text]  NULL, ")
        S.AppendLine("  [ManualRef] [nvarchar]  Not NULL, ")
        ' TransValue is declared "= Nothing", which gives a Decimal of 0, so the Not NULL
        ' constraint is met even when no amount is set.
        S.AppendLine("  [TransValue] [money]  Not NULL, ")
        S.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        S.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        S.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        S.AppendLine("CREATE INDEX " & TableName & "_CardTransaction On " & TableName & " (CardTransaction)")
        Response.Add(S.ToString())

        S = New StringBuilder()
        ' Parent lookups load all lines for one TransID, and this index serves those lookups.
        S.AppendLine("CREATE INDEX " & TableName & "_TransID On " & TableName & " (TransID)")
        Response.Add(S.ToString())

        ' Deleting before inserting keeps one tblSyncTables row for this table when the
        ' commands are rerun.
        Response.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        Response.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return Response
    End Function

End Class
