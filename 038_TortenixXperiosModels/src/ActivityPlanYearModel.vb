' Holds one activity plan's settings for one academic year, and builds the SQLite statements that
' create the matching table. Each property lines up with one column of the generated table.
' Nullable properties map to NULL columns and value types map to Not NULL ones, so the
' constructor's defaults give every Not NULL column a value before a row is written. The
' Frequency, DiscountType and Status codes are single-letter strings whose allowed values are the
' constants in the nested classes. Callers run the returned statements in list order, because the
' indexes and sync registration depend on the table existing first.
Imports System.Text
Imports System.Runtime.Serialization

Public Class ActivityPlanYearModel
    Inherits Core.ListBaseModel

    ''' <summary>
    ''' Gives each new instance a fresh random key, so two models built here never share an
    ''' ActivityPlanYear. The foreign keys start as Guid.Empty, and callers must set them before
    ''' saving.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ActivityPlanYear = Guid.NewGuid
        ActivityPlan = Guid.Empty
        AcademicYear = Guid.Empty
        ActivityRate = Nothing
        ' These defaults equal FrequencyEnum.BiWeekly, DiscountTypeEnum.None and
        ' StatusEnum.Confirmed, so a new record starts confirmed. ConfirmedDate is still left
        ' Nothing.
        Frequency = "B"
        Discount = 0
        DiscountType = "N"
        Status = "C"
        ConfirmedDate = Nothing
        Quantity = 0
        Term1StartDate = Nothing
        Term2StartDate = Nothing
        Term3StartDate = Nothing
        Term4StartDate = Nothing
        Term5StartDate = Nothing
        Term6StartDate = Nothing
        Term1Sessions = 0
        Term2Sessions = 0
        Term3Sessions = 0
        Term4Sessions = 0
        Term5Sessions = 0
        Term6Sessions = 0
        Term1Cost = 0
        Term2Cost = 0
        Term3Cost = 0
        Term4Cost = 0
        Term5Cost = 0
        Term6Cost = 0
        Term1Invoiced = 0
        Term2Invoiced = 0
        Term3Invoiced = 0
        Term4Invoiced = 0
        Term5Invoiced = 0
        Term6Invoiced = 0
        Virtual = False
        SchoolYear = 0
        NoOfPupils = 0

    End Sub

    ''' <summary>
    ''' Guid properties are stored in [text] columns. ActivityRate is the only nullable Guid,
    ''' matching the only NULL key column in the CREATE TABLE.
    ''' </summary>
    <DataMember>
    Property ActivityPlanYear() As Guid
    <DataMember>
    Property ActivityPlan() As Guid
    <DataMember>
    Property AcademicYear() As Guid
    <DataMember>
    Property ActivityRate() As Guid?
    <DataMember>
    Property Frequency As String
    <DataMember>
    Property Discount() As Single
    <DataMember>
    Property DiscountType As String
    <DataMember>
    Property Status As String
    <DataMember>
    Property ConfirmedDate() As Date?
    <DataMember>
    Property Quantity() As Integer
    ''' <summary>
    ''' There are six parallel term slots, each with a start date, a session count, a cost and an
    ''' invoiced amount. Adding a seventh term means adding four properties, four constructor
    ''' defaults and four columns together.
    ''' </summary>
    <DataMember>
    Property Term1StartDate() As Date?
    <DataMember>
    Property Term2StartDate() As Date?
    <DataMember>
    Property Term3StartDate() As Date?
    <DataMember>
    Property Term4StartDate() As Date?
    <DataMember>
    Property Term5StartDate() As Date?
    <DataMember>
    Property Term6StartDate() As Date?
    <DataMember>
    Property Term1Sessions() As Integer
    <DataMember>
    Property Term2Sessions() As Integer
    <DataMember>
    Property Term3Sessions() As Integer
    <DataMember>
    Property Term4Sessions() As Integer
    <DataMember>
    Property Term5Sessions() As Integer
    <DataMember>
    Property Term6Sessions() As Integer
    ''' <summary>
    ''' Costs and invoiced amounts are Decimal and stored in [money] columns, while Discount is a
    ''' Single stored in [real]. How Discount is read depends on DiscountType: N, P or V.
    ''' </summary>
    <DataMember>
    Property Term1Cost() As Decimal
    <DataMember>
    Property Term2Cost() As Decimal
    <DataMember>
    Property Term3Cost() As Decimal
    <DataMember>
    Property Term4Cost() As Decimal
    <DataMember>
    Property Term5Cost() As Decimal
    <DataMember>
    Property Term6Cost() As Decimal
    <DataMember>
    Property Term1Invoiced() As Decimal
    <DataMember>
    Property Term2Invoiced() As Decimal
    <DataMember>
    Property Term3Invoiced() As Decimal
    <DataMember>
    Property Term4Invoiced() As Decimal
    <DataMember>
    Property Term5Invoiced() As Decimal
    <DataMember>
    Property Term6Invoiced() As Decimal
    <DataMember>
    Property Virtual() As Boolean
    <DataMember>
    Property SchoolYear() As Integer
    <DataMember>
    Property NoOfPupils() As Integer

    ''' <summary>
    ''' These are plain string constants, not an Enum. Nothing stops a property from holding another
    ''' letter, and the letter itself is what is stored in the nvarchar column.
    ''' </summary>
    Public Class FrequencyEnum
        Public Const BiWeekly As String = "B"
        Public Const Monthly As String = "M"
        Public Const None As String = "N"
        Public Const Weekly As String = "W"
    End Class
    Public Class DiscountTypeEnum
        Public Const None As String = "N"
        Public Const PercentageDiscount As String = "P"
        Public Const ValueDiscount As String = "V"
    End Class
    Public Class StatusEnum
        Public Const Confirmed As String = "C"
        Public Const Draft As String = "D"
        Public Const Pending As String = "P"
        Public Const ScheduleRequired As String = "S"
    End Class

#Region "SQLite"
	''' <summary>
	''' Returns the statements in execution order: CREATE TABLE, five CREATE INDEX statements, then
	''' the delete and insert on tblSyncTables. Nothing is executed here.
	''' </summary>
	Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblActivityPlanYear"
        ' With True the table becomes tblActivityPlanYearMaster, so a master copy and a normal
        ' copy can live in the same database.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLList As New List(Of String)
        Dim SQL As New System.Text.StringBuilder
        SQL.AppendLine("CREATE TABLE " & TableName & "(")
        ' SQLite accepts these bracketed type names as written and derives column affinity from
        ' them. For example, [nvarchar] gets TEXT affinity, [int] gets INTEGER, and [money],
        ' [datetime] and [bit] get NUMERIC.
        SQL.AppendLine("  [ActivityPlanYear] [text]  Not NULL Primary Key, ")
        SQL.AppendLine("  [ActivityPlan] [text]  Not NULL, ")
        SQL.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        SQL.AppendLine("  [ActivityRate] [text]  NULL, ")
        SQL.AppendLine("  [Frequency] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Discount] [real]  Not NULL, ")
        SQL.AppendLine("  [DiscountType] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [Status] [nvarchar]  Not NULL, ")
        SQL.AppendLine("  [ConfirmedDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Quantity] [int]  Not NULL, ")
        SQL.AppendLine("  [Term1StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term2StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term3StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term4StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term5StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term6StartDate] [datetime]  NULL, ")
        SQL.AppendLine("  [Term1Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term2Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term3Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term4Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term5Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term6Sessions] [int]  Not NULL, ")
        SQL.AppendLine("  [Term1Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term2Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term3Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term4Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term5Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term6Cost] [money]  Not NULL, ")
        SQL.AppendLine("  [Term1Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Term2Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Term3Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Term4Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Term5Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Term6Invoiced] [money]  Not NULL, ")
        SQL.AppendLine("  [Virtual] [bit]  Not NULL, ")
        SQL.AppendLine("  [SchoolYear] [int]  Not NULL, ")
        SQL.AppendLine("  [NoOfPupils] [int]  Not NULL, ")
        ' These three trailing columns have no matching property in this class.
        SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        ' Each index name starts with the table name, for example
        ' tblActivityPlanYearMaster_AcademicYear. This keeps the names unique when both the master
        ' and normal tables are created.
        SQL.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityPlan On " & TableName & " (ActivityPlan)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        ' The two composite indexes lead with ActivityPlan, so they also serve lookups by plan
        ' alone, or by plan with either the row key or the academic year.
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanActivityPlanYear On " & TableName & " (ActivityPlan,ActivityPlanYear)")
        SQLList.Add(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("CREATE INDEX " & TableName & "_ActivityPlanAcademicYear On " & TableName & " (ActivityPlan,AcademicYear)")
        SQLList.Add(SQL.ToString)

        ' Deleting before inserting keeps exactly one tblSyncTables row for this table name, even
        ' if the script is run again. The literal 3 is written as the second column value.
        SQLList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQLList.Add("Insert into tblSyncTables values ('" & TableName & "',3)")


        Return SQLList
    End Function
#End Region
End Class
