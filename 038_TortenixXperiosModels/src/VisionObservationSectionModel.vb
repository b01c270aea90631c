' Defines two serializable models: observation sections, and the responses recorded for them per
' assignment item. Each model has a shared method that returns the SQLite statements creating its
' table. VisionObservationSectionModel holds a section's description, number, explanation and
' colour text, and refers to a VisionObservation key. VisionObservationSectionResponseModel ties a
' VisionAssignmentItem key to a VisionObservationSection key and stores Target and CPD text.
' Constructors assign a new Guid primary key, Guid.Empty foreign keys and empty strings, so a
' fresh instance satisfies the NOT NULL columns. Each GetCreateSQLite lists CREATE TABLE first,
' then the indexes, then a delete and insert on tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class VisionObservationSectionModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property VisionObservationSection As Guid
    <DataMember>
    Public Property VisionObservationSectionDsc As String
    <DataMember>
    Public Property VisionObservationSectionNo As Byte
    <DataMember>
    Public Property VisionObservation As Guid
    <DataMember>
    Public Property SectionExplanation As String
    ''' <summary>
    ''' ColourHex is plain text with no format check in this class, and a new section starts with an
    ''' empty string.
    ''' </summary>
    <DataMember>
    Public Property ColourHex As String

    ''' <summary>
    ''' Returns the section's own description, which is empty until a caller sets it.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationSectionDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservationSection"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservationSection
        End Get
    End Property

    Public Sub New()
        ' Each new section gets its own key, while the VisionObservation link stays Guid.Empty
        ' until assigned.
        VisionObservationSection = Guid.NewGuid()
        VisionObservationSectionDsc = ""
        VisionObservationSectionNo = 0
        VisionObservation = Guid.Empty
        SectionExplanation = ""
        ColourHex = ""

        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblVisionObservationSection"
        ' With True, the name becomes tblVisionObservationSectionMaster, and both the index and
        ' the sync rows use that name.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim _result As New List(Of String)
        Dim _sql As New StringBuilder

        _sql.AppendLine("CREATE TABLE " + TableName + "(")
        _sql.AppendLine("  [VisionObservationSection] [text]  Not NULL Primary Key, ")
        _sql.AppendLine("  [VisionObservationSectionDsc] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [VisionObservationSectionNo] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [VisionObservation] [text]  Not NULL, ")
        _sql.AppendLine("  [SectionExplanation] [nvarchar]  Not NULL, ")
        ' [nvarchar] is declared without a length; SQLite gives it TEXT affinity and would not
        ' enforce a length in any case.
        _sql.AppendLine("  [ColourHex] [nvarchar]  Not NULL, ")

        _sql.AppendLine("  [Archive] [bit]  Not NULL, ")

        _sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        ' The single index is on the VisionObservation key, supporting lookups of the sections
        ' that belong to one observation.
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservation On " & TableName & " (VisionObservation)")
        _result.Add(_sql.ToString)

        _result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _result
    End Function

End Class


''' <summary>
''' Has no Archive column or Archive default, unlike the section model, and starts with both foreign
''' keys set to Guid.Empty.
''' </summary>
Public Class VisionObservationSectionResponseModel
    Inherits ListBaseModel

    <DataMember>
    Public Property VisionObservationSectionResponse As Guid
    <DataMember>
    Public Property VisionAssignmentItem As Guid
    <DataMember>
    Public Property VisionObservationSection As Guid


    <DataMember>
    Public Property Target As String
    <DataMember>
    Public Property CPD As String

    Public Sub New()
        VisionObservationSectionResponse = Guid.NewGuid()
        VisionAssignmentItem = Guid.Empty
        VisionObservationSection = Guid.Empty

        Target = ""
        CPD = ""

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblVisionObservationSectionResponse"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim _result As New List(Of String)
        Dim _sql As New StringBuilder

        _sql.AppendLine("CREATE TABLE " + TableName + "(")
        _sql.AppendLine("  [VisionObservationSectionResponse] [text]  Not NULL Primary Key, ")
        _sql.AppendLine("  [VisionAssignmentItem] [text]  Not NULL, ")
        _sql.AppendLine("  [VisionObservationSection] [text]  Not NULL, ")
        _sql.AppendLine("  [Target] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [CPD] [nvarchar]  Not NULL, ")

        _sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        ' Two separate indexes, one per foreign key, so lookups by assignment item or by section
        ' can each use an index.
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionAssignmentItem On " & TableName & " (VisionAssignmentItem)")
        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservationSection On " & TableName & " (VisionObservationSection)")
        _result.Add(_sql.ToString)

        ' Deleting first keeps a single tblSyncTables row for this table name when the statements
        ' are run again.
        _result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _result
    End Function

End Class
