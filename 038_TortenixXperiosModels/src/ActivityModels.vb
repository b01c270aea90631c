' Holds the lookup records for activities (cancel reasons, categories, groups and levels) and the
' activity record itself, each following the same pattern. Each class reports its key, description
' and table name through the RecordUniqueID, RecordTypeDsc and RecordTypeTable overrides. Its
' constructor gives it a new Guid key, an empty description and an Archive flag of False. Its
' shared GetCreateSQLite builds the CREATE TABLE text for the plain or Master table, adds any
' indexes, then replaces the table's row in tblSyncTables. The second value written to
' tblSyncTables differs from class to class: 1, 2 or 5.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#Region "Activities"
#Region "Activity Cancel Reason"
''' <summary>
''' Simplest shape in this file: a key, a description and the Archive flag set on the inherited
''' base.
''' </summary>
Public Class ActivityCancelReasonModel
    Inherits RecordCardBaseModel
#Region "Variables"
    <DataMember()> Public Property ActivityCancelReason As Guid
    <DataMember()> Public Property ActivityCancelReasonDsc As String

    ''' <summary>
    ''' These three overrides let code that works with the base type read the description, table
    ''' name and key without knowing which concrete class it holds.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivityCancelReasonDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Always the plain table name, even when GetCreateSQLite was asked for the Master
            ' variant.
            Return "tblActivityCancelReason"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ActivityCancelReason
        End Get
    End Property
#End Region

#Region "Default Values"

    ''' <summary>
    ''' Archive is declared on the base, but each constructor here sets it so the NOT NULL Archive
    ''' column always gets a value.
    ''' </summary>
    Sub New()
        Me.ActivityCancelReason = Guid.NewGuid
        Me.ActivityCancelReasonDsc = ""
        Me.Archive = False
    End Sub

#End Region

#Region "Shared Functions"

    ''' <summary>
    ''' With UseMasterDatabase True the table becomes tblActivityCancelReasonMaster, and that same
    ''' name is written to tblSyncTables.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblActivityCancelReason"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [ActivityCancelReason] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ActivityCancelReasonDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        ' Delete before insert, so rerunning the list keeps a single registration row; this table
        ' registers with the value 1.
        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',1)")
        Return aryTables
    End Function

#End Region

End Class
#End Region

#Region "Activity Category"
''' <summary>
''' Same shape as the cancel-reason model, apart from the names used and the tblSyncTables value.
''' </summary>
Public Class ActivityCategoryModel
    Inherits RecordCardBaseModel
#Region "Variables"
    <DataMember()> Public Property ActivityCategory As Guid
    <DataMember()> Public Property ActivityCategoryDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivityCategoryDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivityCategory"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ActivityCategory
        End Get
    End Property
#End Region

#Region "Default Values"

    Sub New()
        Me.ActivityCategory = Guid.NewGuid
        Me.ActivityCategoryDsc = ""
        Me.Archive = False
    End Sub

#End Region

#Region "Shared Functions"
    

    ''' <summary>
    ''' Builds no index, so the list holds three statements: the CREATE TABLE text, the delete and
    ''' the insert.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblActivityCategory"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [ActivityCategory] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ActivityCategoryDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        ' Registers with the value 2, where the cancel-reason and level tables use 1.
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',2)")
        Return aryTables
    End Function

#End Region

End Class
#End Region

#Region "Activity Group"
''' <summary>
''' Adds two references to the basic pattern: TeacherActivityType is required, while Faculty is
''' Nullable and may be Nothing.
''' </summary>
Public Class ActivityGroupModel
    Inherits RecordCardBaseModel
#Region "Variables"
    <DataMember()> Public Property ActivityGroup As Guid
    <DataMember()> Public Property ActivityGroupDsc As String
    <DataMember()> Public Property TeacherActivityType As Guid
    ''' <summary>
    ''' Nothing here maps to the NULL-able Faculty column; TeacherActivityType starts at Guid.Empty
    ''' and so never reaches its NOT NULL column as null.
    ''' </summary>
    <DataMember()> Public Property Faculty As Nullable(Of Guid)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivityGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivityGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ActivityGroup
        End Get
    End Property
#End Region

#Region "Default Values"

    Sub New()
        Me.ActivityGroup = Guid.NewGuid
        Me.ActivityGroupDsc = ""
        Me.TeacherActivityType = Guid.Empty
        Me.Faculty = Nothing
        Me.Archive = False
    End Sub

#End Region

#Region "Shared Functions"
    ''' <summary>
    ''' Returns five statements in run order: the table, an index on Faculty, an index on
    ''' TeacherActivityType, then the delete and insert on tblSyncTables.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblActivityGroup"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [ActivityGroup] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ActivityGroupDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [TeacherActivityType] [text]  Not NULL, ")
        sb.AppendLine("  [Faculty] [text]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        ' Each index gets its own builder so that statements do not run together; the name is the
        ' table name, an underscore and the column, for example tblActivityGroupMaster_Faculty
        ' when UseMasterDatabase is True.
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_Faculty " & "On " & tblName & " (Faculty)")
        aryTables.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_TeacherActivityType " & "On " & tblName & " (TeacherActivityType)")
        aryTables.Add(sb.ToString)

        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',2)")
        Return aryTables
    End Function
#End Region

End Class
#End Region

#Region "Activity Level"
''' <summary>
''' Same shape as the cancel-reason model, including the tblSyncTables value of 1.
''' </summary>
Public Class ActivityLevelModel
    Inherits RecordCardBaseModel
#Region "Variables"
    <DataMember()> Public Property ActivityLevel As Guid
    <DataMember()> Public Property ActivityLevelDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivityLevelDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivityLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.ActivityLevel
        End Get
    End Property
#End Region

#Region "Default Values"

    Sub New()
        Me.ActivityLevel = Guid.NewGuid
        Me.ActivityLevelDsc = ""
        Me.Archive = False
    End Sub

#End Region

#Region "Shared Functions"
    ''' <summary>
    ''' Builds no index, so only the table and the two tblSyncTables statements are returned.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblActivityLevel"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [ActivityLevel] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ActivityLevelDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',1)")
        Return aryTables
    End Function
#End Region

End Class
#End Region

#Region "Activities"
''' <summary>
''' The activity record itself: it must belong to an ActivityGroup, and it may point to a resource
''' group and a report discipline.
''' </summary>
Public Class ActivityModel
    Inherits RecordCardBaseModel


#Region "Variables"
    <DataMember()> Public Property Activity As Guid
    <DataMember()> Public Property ActivityDsc As String
    <DataMember()> Public Property ActivityGroup As Guid
    ''' <summary>
    ''' ResourceGroup and ReportDiscipline are Nullable, matching their NULL-able text columns,
    ''' while ActivityGroup is required.
    ''' </summary>
    <DataMember()> Public Property ResourceGroup As Nullable(Of Guid)
    <DataMember()> Public Property RequiresSubjects As Boolean
    <DataMember()> Public Property ReportDiscipline As Nullable(Of Guid)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.ActivityDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivity"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.Activity
        End Get
    End Property

#End Region


#Region "Default Values"

    ''' <summary>
    ''' ActivityGroup starts as Guid.Empty, so a caller must set a real group before the record
    ''' refers to one.
    ''' </summary>
    Sub New()
        Me.Activity = Guid.NewGuid
        Me.ActivityDsc = ""
        Me.ActivityGroup = Guid.Empty
        Me.ResourceGroup = Nothing
        Me.RequiresSubjects = False
        Me.ReportDiscipline = Nothing
        Me.Archive = False

    End Sub
#End Region

#Region "Shared Functions"
    ''' <summary>
    ''' Produces six statements: the table, one index on each of the three reference columns, then
    ''' the delete and insert on tblSyncTables.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblActivity"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [Activity] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ActivityDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ActivityGroup] [text]  Not NULL, ")
        sb.AppendLine("  [ResourceGroup] [text]  NULL, ")
        sb.AppendLine("  [RequiresSubjects] [bit]  Not NULL, ")
        sb.AppendLine("  [ReportDiscipline] [text]  NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        ' The three indexes are independent of each other, but each must follow the CREATE TABLE
        ' statement it refers to.
        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_ActivityGroup " & "On " & tblName & " (ActivityGroup)")
        aryTables.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_ReportDiscipline " & "On " & tblName & " (ReportDiscipline)")
        aryTables.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_ResourceGroup " & "On " & tblName & " (ResourceGroup)")
        aryTables.Add(sb.ToString)

        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        ' This table registers with the value 5, unlike every other model in this file.
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',5)")
        Return aryTables
    End Function
#End Region
End Class
#End Region
#End Region
