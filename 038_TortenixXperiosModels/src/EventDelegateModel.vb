' Represents a delegate booked onto an event, adding its own key and a narrative to the inherited
' PupilActivityModel, and builds the SQLite table that stores it. Most columns in that table have
' no property in this class. GetCreateSQLite emits the table, sixteen indexes and the sync
' registration, in that order. StatusEnum lists the eleven one-letter status codes.
' EventDelegateProxy is kept out of both DataContract and System.Text.Json serialisation.
' ClearModified and MarkAsUnmodified reset the inherited change tracking.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class EventDelegateModel
    Inherits PupilActivityModel
    ''' <summary>
    ''' Each new instance gets a fresh key, so code that loads a stored row must replace it.
    ''' </summary>
    <DataMember> Public Property EventDelegate As Guid = Guid.NewGuid
    ''' <summary>
    ''' Narrative maps to a Not NULL column, and its empty-string default lets a new record be
    ''' inserted without setting it.
    ''' </summary>
    <DataMember> Public Property Narrative As String = ""
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Returns nineteen statements: the CREATE TABLE, fifteen single-column indexes, one composite
    ''' index, then a delete and an insert on tblSyncTables. The indexes need the table to exist
    ''' first. The delete before the insert keeps a single registration row per table name. With
    ''' UseMasterDatabase True the table is tblEventDelegateMaster and each index name carries the
    ''' same prefix.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim SQLs As New List(Of String)

        Dim TableName = "tblEventDelegate"
        If (UseMasterDatabase = True) Then TableName = TableName & "Master"

        Dim SB As StringBuilder

        SB = New StringBuilder

        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [EventDelegate] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [EventID] [text]  Not NULL, ")
        ' PupilID, Debtor and Booker are all nullable, so a row can be stored without any one of
        ' them.
        SB.AppendLine("  [PupilID] [text]  NULL, ")
        SB.AppendLine("  [Debtor] [text]  NULL, ")
        SB.AppendLine("  [Booker] [text]  NULL, ")
        SB.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [StartDate] [datetime]  NULL, ")
        SB.AppendLine("  [FinishDate] [datetime]  NULL, ")
        SB.AppendLine("  [LeaveRequestDate] [datetime]  NULL, ")
        SB.AppendLine("  [LeaveRequestInfo] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [LeaveReasonInfo] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [LeaveReason] [text]  NULL, ")
        ' ApplicationDateTime is Not NULL while the other dates are nullable, so every stored row
        ' must carry an application time.
        SB.AppendLine("  [ApplicationDateTime] [datetime]  Not NULL, ")
        SB.AppendLine("  [ApplicationRef] [nvarchar]  Not NULL, ")
        ' The delegate quantity columns are Not NULL integers, so each needs a value, such as 0,
        ' on insert.
        SB.AppendLine("  [LeadDelegateQty] [int]  Not NULL, ")
        SB.AppendLine("  [DelegateQty] [int]  Not NULL, ")
        SB.AppendLine("  [DelegateType1Qty] [int]  Not NULL, ")
        SB.AppendLine("  [DelegateType2Qty] [int]  Not NULL, ")
        SB.AppendLine("  [DelegateType3Qty] [int]  Not NULL, ")
        SB.AppendLine("  [DelegateType4Qty] [int]  Not NULL, ")
        SB.AppendLine("  [DiscountCodeID] [text]  NULL, ")
        SB.AppendLine("  [Bursary1] [text]  NULL, ")
        SB.AppendLine("  [Bursary2] [text]  NULL, ")
        ' The bursary links may be NULL, but their amounts are Not NULL money columns.
        SB.AppendLine("  [Bursary1Amt] [money]  Not NULL, ")
        SB.AppendLine("  [Bursary2Amt] [money]  Not NULL, ")
        ' VATCode is Not NULL here, unlike the other Guid-link columns in this table.
        SB.AppendLine("  [VATCode] [text]  Not NULL, ")
        SB.AppendLine("  [DepositInvoiceTransID] [text]  NULL, ")
        SB.AppendLine("  [InvoiceTransID] [text]  NULL, ")
        SB.AppendLine("  [InterestSource] [text]  NULL, ")
        SB.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
        SB.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [OfferDate] [datetime]  NULL, ")
        SB.AppendLine("  [InviteDate] [datetime]  NULL, ")
        SB.AppendLine("  [Experience] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Reason] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [ChangeRequestDate] [datetime]  NULL, ")
        SB.AppendLine("  [ChangeRequestInfo] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Remission] [text]  NULL, ")
        SB.AppendLine("  [Subsidy] [text]  NULL, ")
        SB.AppendLine("  [DiscountDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [Discount] [money]  Not NULL, ")
        SB.AppendLine("  [Narrative] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Bursary1 On " & TableName & " (Bursary1)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Bursary2 On " & TableName & " (Bursary2)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Debtor On " & TableName & " (Debtor)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_DiscountCodeID On " & TableName & " (DiscountCodeID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransID On " & TableName & " (InvoiceTransID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_DepositInvoiceTransID On " & TableName & " (DepositInvoiceTransID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_EventID On " & TableName & " (EventID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_InterestSource On " & TableName & " (InterestSource)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_LeaveReason On " & TableName & " (LeaveReason)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Remission On " & TableName & " (Remission)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_Subsidy On " & TableName & " (Subsidy)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        SB.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        SQLs.Add(SB.ToString)
        SB = New StringBuilder

        ' The composite index serves queries that filter on InvoiceTransID and EventID together.
        SB.AppendLine("CREATE INDEX " & TableName & "_InvoiceTransIDEventID On " & TableName & " (InvoiceTransID,EventID)")
        SQLs.Add(SB.ToString)
        SQLs.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' Registers this table in tblSyncTables with the value 5, whereas the refund, error-log
        ' and ethnic-group tables use 1 and the delegate-extra table uses 2.
        SQLs.Add("Insert into tblSyncTables values ('" & TableName & "',5)")

        Return SQLs
    End Function
    ''' <summary>
    ''' These codes are compared as strings in the Status column; letters are reused across models
    ''' with different meanings, as C here is Cancelled but Creating in DLRefundModel.
    ''' </summary>
    Public Class StatusEnum
        Public Const Active As String = "A"
        Public Const Cancelled As String = "C"
        Public Const OfferDeclined As String = "D"
        Public Const EvaluationRequired As String = "E"
        Public Const Invited As String = "I"
        Public Const ModificationRequested As String = "M"
        Public Const OfferedPlace As String = "O"
        Public Const RejectedPendingCancellation As String = "P"
        Public Const RequestedCancellation As String = "R"
        Public Const UploadEvidence As String = "U"
        Public Const Waiting As String = "W"
    End Class
    ''' <summary>
    ''' The proxy the record was last sent through (EventDelegateViewModel.3 UpdateLKDataAsync), which
    ''' sends it again. It is not part of the record's data.
    ''' </summary>
    <IgnoreDataMember, System.Text.Json.Serialization.JsonIgnore>
    Public Property EventDelegateProxy As Object

    ''' <summary>
    ''' After a load: nothing of the record counts as changed, nor as last changed.
    ''' </summary>
    Public Sub ClearModified()
        SetInitialState()
    End Sub

    ''' <summary>
    ''' A Modified record becomes Unchanged; Added stays Added and Deleted stays Deleted (the
    ''' reverse of MarkAsModified).
    ''' </summary>
    Public Sub MarkAsUnmodified()
        If ObjectState = DataEnums.ObjectStateEnum.Modified Then ObjectState = DataEnums.ObjectStateEnum.Unchanged
    End Sub

End Class
