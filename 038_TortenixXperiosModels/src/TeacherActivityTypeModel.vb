' Describes a kind of teacher activity and builds the SQLite statements that set up its table. The
' three overridden read-only properties answer the base record-card contract from this class's own
' fields: the description, the fixed table name and the Guid key. The category is stored as a
' plain Integer but takes its values from the nested enum. GetCreateSQLite is shared and needs no
' instance, so it can run before any record exists.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherActivityTypeModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property TeacherActivityType As Guid = Guid.NewGuid()

    <DataMember>
    Public Property TeacherActivityTypeDsc As String = ""

    <DataMember>
    Public Property TeacherActivityCategory As Integer = TeacherActivityCategoryEnum.TuitionActivity

    ''' <summary>
    ''' Shows the activity description, so a blank description gives a blank record label.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return TeacherActivityTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Gives the base table name even for master-database records, because the "Master" suffix is
    ''' added only inside GetCreateSQLite.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTeacherActivityType"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return TeacherActivityType
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' Runs after the base constructor, so every new activity type starts with Archive set to
        ' False whatever the base class set.
        Archive = False
    End Sub

    ''' <summary>
    ''' Returns statements in run order: create the table, remove any tblSyncTables row for it, then
    ''' insert a fresh one. The delete keeps one row per table when this is rerun. For example, True
    ''' gives "tblTeacherActivityTypeMaster". The second insert value here is 3, where the contract
    ''' tables use 1.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblTeacherActivityType"
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim ReturnList As New List(Of String)
        Dim sb As New System.Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherActivityType] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherActivityTypeDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TeacherActivityCategory] [int]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return ReturnList

    End Function

    ''' <summary>
    ''' Values start at 1, so a category of 0 matches no member.
    ''' </summary>
    Public Enum TeacherActivityCategoryEnum
        <Description("Tuition Activity")> TuitionActivity = 1
        <Description("Group Member Activity")> GroupActivity = 2
        <Description("Audition Activity")> AuditionActivity = 3
        <Description("Exam Activity")> ExamActivity = 4
        <Description("Purchased Activity")> PurchasedActivity = 5
        <Description("Allowance Activity")> AllowanceActivity = 6
        <Description("Event Activity")> EventActivity = 7
        ''' <summary>
        ''' An alias for value 2 with no Description. Parsing either name gives 2, but turning 2
        ''' back into a name may give either one.
        ''' </summary>
        GroupMemberActivity = GroupActivity
    End Enum

End Class
