' Holds one weekly working-time pattern for a contact and supplies the SQLite statements that
' create the table it is stored in. Each of the seven days has a morning and an afternoon block.
' Each block is described by a Boolean flag and a nullable start and finish time. Together with an
' identifier, a contact identifier and an effective date, these make 45 stored values, each
' exposed through a plain property marked DataMember. The constructor gives a new record a fresh
' identifier and an empty week, and the shared GetCreateSQLite method returns, in the order they
' run, the table creation, a ContactID index and the registration of the table in tblSyncTables.
Imports System.Text
Imports System.Text.Json.Serialization
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' The class only stores values: no property validates or links to another, so a day flag, its
''' times and AsFrom can hold any combination, including a finish earlier than its start.
''' </summary>
Public Class WorkingTimeModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Unique key of the record; the constructor fills it with Guid.NewGuid, and the schema stores
    ''' it in the text primary key column WorkingTime.
    ''' </summary>
    Private _WorkingTime As Guid
    ''' <summary>
    ''' Starts as Guid.Empty until a caller assigns an owner; the matching column gets a non-unique
    ''' index, so many patterns can share one contact and still be found together.
    ''' </summary>
    Private _ContactID As Guid
    ''' <summary>
    ''' Date is the Visual Basic alias of DateTime, so this carries a time of day as well as a
    ''' calendar date.
    ''' </summary>
    Private _AsFrom As Date
    ''' <summary>
    ''' Sunday morning block: the flag says whether the block is worked, and the next two fields
    ''' hold its start and finish. The same three-field shape repeats for the afternoon and for
    ''' every day through Saturday.
    ''' </summary>
    Private _SundayAM As Boolean
    ''' <summary>
    ''' Nullable so an unworked block can hold no time at all; a value without HasValue matches the
    ''' NULL that the corresponding datetime column allows.
    ''' </summary>
    Private _SundayAMStart As Nullable(Of DateTime)
    Private _SundayAMFinish As Nullable(Of DateTime)
    Private _SundayPM As Boolean
    Private _SundayPMStart As Nullable(Of DateTime)
    Private _SundayPMFinish As Nullable(Of DateTime)
    Private _MondayAM As Boolean
    Private _MondayAMStart As Nullable(Of DateTime)
    Private _MondayAMFinish As Nullable(Of DateTime)
    Private _MondayPM As Boolean
    Private _MondayPMStart As Nullable(Of DateTime)
    Private _MondayPMFinish As Nullable(Of DateTime)
    Private _TuesdayAM As Boolean
    Private _TuesdayAMStart As Nullable(Of DateTime)
    Private _TuesdayAMFinish As Nullable(Of DateTime)
    Private _TuesdayPM As Boolean
    Private _TuesdayPMStart As Nullable(Of DateTime)
    Private _TuesdayPMFinish As Nullable(Of DateTime)
    Private _WednesdayAM As Boolean
    Private _WednesdayAMStart As Nullable(Of DateTime)
    Private _WednesdayAMFinish As Nullable(Of DateTime)
    Private _WednesdayPM As Boolean
    Private _WednesdayPMStart As Nullable(Of DateTime)
    Private _WednesdayPMFinish As Nullable(Of DateTime)
    Private _ThursdayAM As Boolean
    Private _ThursdayAMStart As Nullable(Of DateTime)
    Private _ThursdayAMFinish As Nullable(Of DateTime)
    Private _ThursdayPM As Boolean
    Private _ThursdayPMStart As Nullable(Of DateTime)
    Private _ThursdayPMFinish As Nullable(Of DateTime)
    Private _FridayAM As Boolean
    Private _FridayAMStart As Nullable(Of DateTime)
    Private _FridayAMFinish As Nullable(Of DateTime)
    Private _FridayPM As Boolean
    Private _FridayPMStart As Nullable(Of DateTime)
    Private _FridayPMFinish As Nullable(Of DateTime)
    Private _SaturdayAM As Boolean
    Private _SaturdayAMStart As Nullable(Of DateTime)
    Private _SaturdayAMFinish As Nullable(Of DateTime)
    Private _SaturdayPM As Boolean
    Private _SaturdayPMStart As Nullable(Of DateTime)
    Private _SaturdayPMFinish As Nullable(Of DateTime)


    ''' <summary>
    ''' Sets every value through its property rather than its field, so any logic later added to a
    ''' setter also runs here. The result is a record with a new key, no owner, AsFrom at the
    ''' current local time, and all fourteen blocks switched off with no times.
    ''' </summary>
    Public Sub New()
        ' Together with AsFrom, this is the only value that differs between two freshly built
        ' instances.
        WorkingTime = Guid.NewGuid
        ContactID = Guid.Empty
        ' DateTime.Now keeps the current clock time rather than midnight; constructing at 14:30
        ' stores 14:30 in AsFrom.
        AsFrom = DateTime.Now
        ' Flags start False, so a new record claims no working hours until a caller switches
        ' blocks on.
        SundayAM = False
        ' Assigning Nothing to a Nullable(Of DateTime) leaves it without a value, not at
        ' DateTime.MinValue.
        SundayAMStart = Nothing
        SundayAMFinish = Nothing
        SundayPM = False
        SundayPMStart = Nothing
        SundayPMFinish = Nothing
        MondayAM = False
        MondayAMStart = Nothing
        MondayAMFinish = Nothing
        MondayPM = False
        MondayPMStart = Nothing
        MondayPMFinish = Nothing
        TuesdayAM = False
        TuesdayAMStart = Nothing
        TuesdayAMFinish = Nothing
        TuesdayPM = False
        TuesdayPMStart = Nothing
        TuesdayPMFinish = Nothing
        WednesdayAM = False
        WednesdayAMStart = Nothing
        WednesdayAMFinish = Nothing
        WednesdayPM = False
        WednesdayPMStart = Nothing
        WednesdayPMFinish = Nothing
        ThursdayAM = False
        ThursdayAMStart = Nothing
        ThursdayAMFinish = Nothing
        ThursdayPM = False
        ThursdayPMStart = Nothing
        ThursdayPMFinish = Nothing
        FridayAM = False
        FridayAMStart = Nothing
        FridayAMFinish = Nothing
        FridayPM = False
        FridayPMStart = Nothing
        FridayPMFinish = Nothing
        SaturdayAM = False
        SaturdayAMStart = Nothing
        SaturdayAMFinish = Nothing
        SaturdayPM = False
        SaturdayPMStart = Nothing
        SaturdayPMFinish = Nothing
    End Sub
    ''' <summary>
    ''' DataMember marks each property for serializers that honour System.Runtime.Serialization
    ''' attributes. Every accessor below is a plain pass-through to its private field, so reading or
    ''' writing has no side effects.
    ''' </summary>
    <DataMember>
    Public Property WorkingTime As Guid
        Get
            Return _WorkingTime
        End Get
        Set(value As Guid)
            _WorkingTime = value
        End Set
    End Property
    ''' <summary>
    ''' Guid.Empty from the constructor passes through unchanged; the setter makes no check for an
    ''' unset owner.
    ''' </summary>
    <DataMember>
    Public Property ContactID As Guid
        Get
            Return _ContactID
        End Get
        Set(value As Guid)
            _ContactID = value
        End Set
    End Property
    ''' <summary>
    ''' AsFrom is stored exactly as given, time of day included; anything comparing by calendar day
    ''' has to strip the time itself.
    ''' </summary>
    <DataMember>
    Public Property AsFrom As Date
        Get
            Return _AsFrom
        End Get
        Set(value As Date)
            _AsFrom = value
        End Set
    End Property
    ''' <summary>
    ''' A True flag with no start or finish is accepted: this setter never touches the matching
    ''' times, and setting it back to False does not clear them.
    ''' </summary>
    <DataMember>
    Public Property SundayAM As Boolean
        Get
            Return _SundayAM
        End Get
        Set(value As Boolean)
            _SundayAM = value
        End Set
    End Property
    <DataMember>
    Public Property SundayAMStart As Nullable(Of DateTime)
        Get
            Return _SundayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _SundayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property SundayAMFinish As Nullable(Of DateTime)
        Get
            Return _SundayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _SundayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property SundayPM As Boolean
        Get
            Return _SundayPM
        End Get
        Set(value As Boolean)
            _SundayPM = value
        End Set
    End Property
    <DataMember>
    Public Property SundayPMStart As Nullable(Of DateTime)
        Get
            Return _SundayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _SundayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property SundayPMFinish As Nullable(Of DateTime)
        Get
            Return _SundayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _SundayPMFinish = value
        End Set
    End Property
    ''' <summary>
    ''' Each property reads and writes only its own field, so setting MondayAM never changes
    ''' MondayPM or any other day's block.
    ''' </summary>
    <DataMember>
    Public Property MondayAM As Boolean
        Get
            Return _MondayAM
        End Get
        Set(value As Boolean)
            _MondayAM = value
        End Set
    End Property
    <DataMember>
    Public Property MondayAMStart As Nullable(Of DateTime)
        Get
            Return _MondayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _MondayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property MondayAMFinish As Nullable(Of DateTime)
        Get
            Return _MondayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _MondayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property MondayPM As Boolean
        Get
            Return _MondayPM
        End Get
        Set(value As Boolean)
            _MondayPM = value
        End Set
    End Property
    <DataMember>
    Public Property MondayPMStart As Nullable(Of DateTime)
        Get
            Return _MondayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _MondayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property MondayPMFinish As Nullable(Of DateTime)
        Get
            Return _MondayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _MondayPMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property TuesdayAM As Boolean
        Get
            Return _TuesdayAM
        End Get
        Set(value As Boolean)
            _TuesdayAM = value
        End Set
    End Property
    <DataMember>
    Public Property TuesdayAMStart As Nullable(Of DateTime)
        Get
            Return _TuesdayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _TuesdayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property TuesdayAMFinish As Nullable(Of DateTime)
        Get
            Return _TuesdayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _TuesdayAMFinish = value
        End Set
    End Property
    ''' <summary>
    ''' The afternoon flag is independent of the morning one; a day may have either block, both or
    ''' neither.
    ''' </summary>
    <DataMember>
    Public Property TuesdayPM As Boolean
        Get
            Return _TuesdayPM
        End Get
        Set(value As Boolean)
            _TuesdayPM = value
        End Set
    End Property
    <DataMember>
    Public Property TuesdayPMStart As Nullable(Of DateTime)
        Get
            Return _TuesdayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _TuesdayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property TuesdayPMFinish As Nullable(Of DateTime)
        Get
            Return _TuesdayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _TuesdayPMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayAM As Boolean
        Get
            Return _WednesdayAM
        End Get
        Set(value As Boolean)
            _WednesdayAM = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayAMStart As Nullable(Of DateTime)
        Get
            Return _WednesdayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _WednesdayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayAMFinish As Nullable(Of DateTime)
        Get
            Return _WednesdayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _WednesdayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayPM As Boolean
        Get
            Return _WednesdayPM
        End Get
        Set(value As Boolean)
            _WednesdayPM = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayPMStart As Nullable(Of DateTime)
        Get
            Return _WednesdayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _WednesdayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property WednesdayPMFinish As Nullable(Of DateTime)
        Get
            Return _WednesdayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _WednesdayPMFinish = value
        End Set
    End Property
    ''' <summary>
    ''' Thursday follows the same flag, start and finish shape, with no link between the blocks'
    ''' times and the flag values.
    ''' </summary>
    <DataMember>
    Public Property ThursdayAM As Boolean
        Get
            Return _ThursdayAM
        End Get
        Set(value As Boolean)
            _ThursdayAM = value
        End Set
    End Property
    <DataMember>
    Public Property ThursdayAMStart As Nullable(Of DateTime)
        Get
            Return _ThursdayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _ThursdayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property ThursdayAMFinish As Nullable(Of DateTime)
        Get
            Return _ThursdayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _ThursdayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property ThursdayPM As Boolean
        Get
            Return _ThursdayPM
        End Get
        Set(value As Boolean)
            _ThursdayPM = value
        End Set
    End Property
    <DataMember>
    Public Property ThursdayPMStart As Nullable(Of DateTime)
        Get
            Return _ThursdayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _ThursdayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property ThursdayPMFinish As Nullable(Of DateTime)
        Get
            Return _ThursdayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _ThursdayPMFinish = value
        End Set
    End Property
    ''' <summary>
    ''' Property names match the column names in GetCreateSQLite one for one, and that script spells
    ''' out each column by hand.
    ''' </summary>
    <DataMember>
    Public Property FridayAM As Boolean
        Get
            Return _FridayAM
        End Get
        Set(value As Boolean)
            _FridayAM = value
        End Set
    End Property
    <DataMember>
    Public Property FridayAMStart As Nullable(Of DateTime)
        Get
            Return _FridayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _FridayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property FridayAMFinish As Nullable(Of DateTime)
        Get
            Return _FridayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _FridayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property FridayPM As Boolean
        Get
            Return _FridayPM
        End Get
        Set(value As Boolean)
            _FridayPM = value
        End Set
    End Property
    <DataMember>
    Public Property FridayPMStart As Nullable(Of DateTime)
        Get
            Return _FridayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _FridayPMStart = value
        End Set
    End Property
    <DataMember>
    Public Property FridayPMFinish As Nullable(Of DateTime)
        Get
            Return _FridayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _FridayPMFinish = value
        End Set
    End Property
    ''' <summary>
    ''' Saturday closes the set; the days run Sunday to Saturday, the same order as the DayOfWeek
    ''' enumeration, in which Sunday is 0.
    ''' </summary>
    <DataMember>
    Public Property SaturdayAM As Boolean
        Get
            Return _SaturdayAM
        End Get
        Set(value As Boolean)
            _SaturdayAM = value
        End Set
    End Property
    <DataMember>
    Public Property SaturdayAMStart As Nullable(Of DateTime)
        Get
            Return _SaturdayAMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _SaturdayAMStart = value
        End Set
    End Property
    <DataMember>
    Public Property SaturdayAMFinish As Nullable(Of DateTime)
        Get
            Return _SaturdayAMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _SaturdayAMFinish = value
        End Set
    End Property
    <DataMember>
    Public Property SaturdayPM As Boolean
        Get
            Return _SaturdayPM
        End Get
        Set(value As Boolean)
            _SaturdayPM = value
        End Set
    End Property
    <DataMember>
    Public Property SaturdayPMStart As Nullable(Of DateTime)
        Get
            Return _SaturdayPMStart
        End Get
        Set(value As Nullable(Of DateTime))
            _SaturdayPMStart = value
        End Set
    End Property
    ''' <summary>
    ''' This is the last schedule property, and it matches the last schedule column before the three
    ''' bookkeeping columns in the script.
    ''' </summary>
    <DataMember>
    Public Property SaturdayPMFinish As Nullable(Of DateTime)
        Get
            Return _SaturdayPMFinish
        End Get
        Set(value As Nullable(Of DateTime))
            _SaturdayPMFinish = value
        End Set
    End Property

    ''' <summary>
    ''' Builds, without running them, the four SQL statements for this model's SQLite table, listed
    ''' in the order they need to run. UseMasterDatabase only picks the table name; the column list
    ''' is the same for both names.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        ' This is the base name; the Master suffix gives a second, separately named table of
        ' identical shape.
        Dim TableName As String = "tblWorkingTime"
        ' Worked example: passing True gives tblWorkingTimeMaster, which also becomes the index
        ' prefix and the key written to tblSyncTables. Passing False leaves tblWorkingTime.
        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim result As New List(Of String)
        ' Each AppendLine adds a line break, which SQLite treats as whitespace, so the whole table
        ' definition still goes into result as one statement.
        Dim SQLString As New System.Text.StringBuilder
        SQLString.AppendLine("CREATE TABLE " & TableName & "(")
        ' The key column is declared text, so SQLite gives it TEXT affinity and rejects a second
        ' row with the same key.
        SQLString.AppendLine("  [WorkingTime] [text]  Not NULL Primary Key, ")
        SQLString.AppendLine("  [ContactID] [text]  Not NULL, ")
        SQLString.AppendLine("  [AsFrom] [datetime]  Not NULL, ")
        ' Declared types such as [bit], [datetime] and [boolean] are not native SQLite types. By
        ' SQLite's affinity rules they get NUMERIC affinity, so the stored form of flags and dates
        ' depends on what the writing code binds.
        SQLString.AppendLine("  [SundayAM] [bit]  Not NULL, ")
        ' Only the start and finish columns allow NULL, matching the Nullable(Of DateTime)
        ' properties; every flag column is NOT NULL, like the Boolean properties.
        SQLString.AppendLine("  [SundayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [SundayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [SundayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [SundayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [SundayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [MondayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [MondayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [MondayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [MondayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [MondayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [MondayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [TuesdayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [TuesdayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [TuesdayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [TuesdayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [TuesdayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [TuesdayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [WednesdayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [WednesdayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [WednesdayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [WednesdayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [WednesdayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [WednesdayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [ThursdayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [ThursdayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [ThursdayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [ThursdayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [ThursdayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [ThursdayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [FridayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [FridayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [FridayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [FridayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [FridayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [FridayPMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [SaturdayAM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [SaturdayAMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [SaturdayAMFinish] [datetime]  NULL, ")
        SQLString.AppendLine("  [SaturdayPM] [bit]  Not NULL, ")
        SQLString.AppendLine("  [SaturdayPMStart] [datetime]  NULL, ")
        SQLString.AppendLine("  [SaturdayPMFinish] [datetime]  NULL, ")
        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property in this class.
        ' RecordDeleted is NOT NULL with no default, so every insert into this table has to supply
        ' it.
        SQLString.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SQLString.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The closing parenthesis follows the last column directly, so the column list ends
        ' without a trailing comma.
        SQLString.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        result.Add(SQLString.ToString)

        ' A fresh builder keeps the index statement separate from the table statement in result.
        SQLString = New System.Text.StringBuilder
        ' This has to run after CREATE TABLE, because the table must already exist. With False, it
        ' creates index tblWorkingTime_ContactID on tblWorkingTime.
        SQLString.AppendLine("CREATE INDEX " & TableName & "_ContactID On " & TableName & " (ContactID)")

        result.Add(SQLString.ToString)
        ' Removing any earlier row for this table name before the insert leaves exactly one
        ' registration for it in tblSyncTables.
        result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The insert gives no column list, so tblSyncTables must have exactly two columns: the
        ' table name, then a value set here to 1.
        result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        ' The caller receives the statements unexecuted and runs them in list order: table, index,
        ' delete, insert.
        Return result

    End Function

End Class
