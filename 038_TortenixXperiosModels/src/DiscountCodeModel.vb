' Holds a discount code record: the code text, whether it is a percentage or a fixed value, its
' amount, use counts, an email, and optional Guid links to a service type, activity section,
' activity level, audition, exam session and event. The constructor gives each property declared
' here a default, plus a fresh Guid key and Archive set to False. The overrides report that key,
' the code text and the table name to the base class. GetCreateSQLite returns, in order, the
' CREATE TABLE, seven CREATE INDEX statements and the tblSyncTables registration, and the caller
' runs them in that order.
Imports System.Runtime.Serialization
Imports System.Text


Public Class DiscountCodeModel
    Inherits Core.RecordCardBaseModel

    ''' <summary>
    ''' The six links start as Nothing, matching their NULL-allowed columns, while every other
    ''' property starts non-null to satisfy the NOT NULL columns.
    ''' </summary>
    Sub New()
        DiscountCodeID = Guid.NewGuid()
        DiscountCode = ""
        DiscountCodeDsc = ""
        DiscountCodeType = DiscountCodeTypeEnum.Percentage
        DiscountCodeValue = 0
        NoOfUses = 0
        NoUsed = 0
        Email = ""

        ServiceType = Nothing
        ActivitySection = Nothing
        ActivityLevel = Nothing
        Audition = Nothing
        ExamSession = Nothing
        EventID = Nothing

        Archive = False

    End Sub


#Region "Properties"

    <DataMember()>
    Public Property DiscountCodeID As Guid

    <DataMember()>
    Public Property DiscountCode As String

    <DataMember()>
    Public Property DiscountCodeDsc As String

    ''' <summary>
    ''' This is a String, not an enum, so any text is accepted; the code works with
    ''' DiscountCodeTypeEnum's constants "P" and "V", and the constructor picks "P".
    ''' </summary>
    <DataMember()>
    Public Property DiscountCodeType As String

    ''' <summary>
    ''' Single is stored in the real column DiscountCodeValue.
    ''' </summary>
    <DataMember()>
    Public Property DiscountCodeValue As Single

    <DataMember()>
    Public Property NoOfUses As Integer

    <DataMember()>
    Public Property NoUsed As Integer

    <DataMember()>
    Public Property Email As String

    <DataMember()>
    Public Property ServiceType As Guid?

    <DataMember()>
    Public Property ActivitySection As Guid?

    <DataMember()>
    Public Property ActivityLevel As Guid?

    <DataMember()>
    Public Property Audition As Guid?

    <DataMember()>
    Public Property ExamSession As Guid?

    <DataMember()>
    Public Property EventID As Guid?
#End Region


#Region "Abstract Overrides"
    ''' <summary>
    ''' The record description is the code text itself, not DiscountCodeDsc.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            'If you have archive record type please return C.Description  +ARCHIVED or RESTORED
            Return DiscountCode
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            'If you have archive record type please return C.Description  +ARCHIVED or RESTORED
            Return "tblDiscountCode"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As System.Guid
        Get
            Return DiscountCodeID
        End Get
    End Property

#End Region

#Region "Types"
    ''' <summary>
    ''' String constants rather than an Enum let the value go straight into the text column
    ''' DiscountCodeType.
    ''' </summary>
    Public Class DiscountCodeTypeEnum
        Public Const Percentage As String = "P"
        Public Const Value As String = "V"
    End Class
#End Region

    ''' <summary>
    ''' With UseMasterDatabase True the table becomes tblDiscountCodeMaster, and every index name
    ''' follows it.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName = "tblDiscountCode"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If


        Dim CreateStrings As New List(Of String)
        Dim CurrentCreate As New StringBuilder
        CurrentCreate.AppendLine("CREATE TABLE " & TableName & "(")
        CurrentCreate.AppendLine("  [DiscountCodeID] [text]  Not NULL Primary Key, ")
        CurrentCreate.AppendLine("  [DiscountCode] [nvarchar]  Not NULL, ")
        CurrentCreate.AppendLine("  [DiscountCodeDsc] [nvarchar]  Not NULL, ")
        CurrentCreate.AppendLine("  [DiscountCodeType] [nvarchar]  Not NULL, ")
        CurrentCreate.AppendLine("  [DiscountCodeValue] [real]  Not NULL, ")
        CurrentCreate.AppendLine("  [NoOfUses] [int]  Not NULL, ")
        CurrentCreate.AppendLine("  [NoUsed] [int]  Not NULL, ")
        CurrentCreate.AppendLine("  [Email] [nvarchar]  Not NULL, ")
        ' The nullable text columns mirror the Guid? properties; only DiscountCodeID is NOT NULL
        ' among the Guid columns.
        CurrentCreate.AppendLine("  [ServiceType] [text]  NULL, ")
        CurrentCreate.AppendLine("  [ActivitySection] [text]  NULL, ")
        CurrentCreate.AppendLine("  [ActivityLevel] [text]  NULL, ")
        CurrentCreate.AppendLine("  [Audition] [text]  NULL, ")
        CurrentCreate.AppendLine("  [ExamSession] [text]  NULL, ")
        CurrentCreate.AppendLine("  [EventID] [text]  NULL, ")
        CurrentCreate.AppendLine("  [Archive] [bit]  Not NULL, ")
        CurrentCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        CurrentCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        CurrentCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        CreateStrings.Add(CurrentCreate.ToString)
        ' A fresh builder for each index keeps exactly one statement per list entry; names take
        ' the form TableName_Column, for example tblDiscountCode_ActivityLevel.
        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_ActivityLevel On " & TableName & " (ActivityLevel)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_ActivitySection On " & TableName & " (ActivitySection)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_EventID On " & TableName & " (EventID)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_ExamSession On " & TableName & " (ExamSession)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        CreateStrings.Add(CurrentCreate.ToString)

        CurrentCreate = New StringBuilder
        ' This index is not UNIQUE, so the schema itself allows two rows with the same code text.
        CurrentCreate.AppendLine("CREATE INDEX " & TableName & "_DiscountCode On " & TableName & " (DiscountCode)")
        CreateStrings.Add(CurrentCreate.ToString)

        ' Deleting first means repeated calls leave exactly one tblSyncTables row for this table
        ' name.
        CreateStrings.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        CreateStrings.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return CreateStrings
    End Function


End Class
