' Holds one academic year as a serializable record card and owns the list of its terms. The
' overridden read-only properties pass this year's description, the table name and the GUID key to
' the RecordCardBaseModel base. The constructor gives each property declared here a default, plus
' the inherited Archive flag, so a new instance is complete before anything else is set. A shared
' function builds the SQLite setup statements for either the local table or its Master copy. Terms
' should be added through AddAcademicYearTerm so that each one carries this year's key.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class AcademicYearModel
    Inherits RecordCardBaseModel

    <DataMember()>
    Public Property AcademicYear As Guid
    <DataMember()>
    Public Property AcademicYearDsc As String
    <DataMember()>
    Public Property AcademicYearNo As Integer
    <DataMember()>
    Public Property DefaultFirstSession As DateTime
    <DataMember()>
    Public Property DefaultSessions As Byte
    <DataMember()>
    Public Property OpenSchedule As Boolean
    <DataMember()>
    Public Property OpenProgression As Boolean
    <DataMember()>
    Public Property OpenOrganisationInvoicing As Nullable(Of DateTime)
    <DataMember()>
    Public Property OpenIndividualInvoicing As Nullable(Of DateTime)
    <DataMember()>
    Public Property OpenOrganisationApplicationInvoicing As Nullable(Of DateTime)
    <DataMember()>
    Public Property OpenIndividualApplicationInvoicing As Nullable(Of DateTime)

    <DataMember()>
    Public Property AcademicYearTermModels As List(Of AcademicYearTermModel)

    ''' <summary>
    ''' Uses the free-text description as the record's display text, so it is an empty string until
    ''' AcademicYearDsc is set.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AcademicYearDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblAcademicYear"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return AcademicYear
        End Get
    End Property

    Public Sub New()
        ' Each new instance gets a fresh key; code that loads an existing year has to overwrite
        ' it.
        AcademicYear = Guid.NewGuid
        AcademicYearDsc = ""
        AcademicYearNo = 0
        DefaultFirstSession = DateTime.Now
        DefaultSessions = 0
        OpenSchedule = False
        OpenProgression = False
        ' Nothing leaves the four invoicing dates empty, which matches the NULL columns they map
        ' to in GetCreateSQLite.
        OpenOrganisationInvoicing = Nothing
        OpenIndividualInvoicing = Nothing
        OpenOrganisationApplicationInvoicing = Nothing
        OpenIndividualApplicationInvoicing = Nothing
        Archive = False
        AcademicYearTermModels = New List(Of AcademicYearTermModel)
    End Sub

    ''' <summary>
    ''' Returns four statements in the order they must run: create table, create index, then delete
    ''' and insert of the table's row in tblSyncTables. For example, True produces
    ''' tblAcademicYearMaster with the index tblAcademicYearMaster_AcademicYearNo.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblAcademicYear"
        If UseMasterDatabase = True Then TableName &= "Master"

        Dim AL As New List(Of String)
        Dim SB As New System.Text.StringBuilder
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [AcademicYear] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [AcademicYearDsc] [nvarchar]  Not NULL, ")
        SB.AppendLine("  [AcademicYearNo] [smallint]  Not NULL, ")
        SB.AppendLine("  [DefaultFirstSession] [datetime]  Not NULL, ")
        SB.AppendLine("  [DefaultSessions] [tinyint]  Not NULL, ")
        SB.AppendLine("  [OpenSchedule] [bit]  Not NULL, ")
        SB.AppendLine("  [OpenProgression] [bit]  Not NULL, ")
        SB.AppendLine("  [OpenOrganisationInvoicing] [datetime]  NULL, ")
        SB.AppendLine("  [OpenIndividualInvoicing] [datetime]  NULL, ")
        SB.AppendLine("  [OpenOrganisationApplicationInvoicing] [datetime]  NULL, ")
        SB.AppendLine("  [OpenIndividualApplicationInvoicing] [datetime]  NULL, ")
        SB.AppendLine("  [Archive] [bit]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        AL.Add(SB.ToString)

        SB = New System.Text.StringBuilder
        SB.AppendLine("CREATE INDEX " & TableName & "_AcademicYearNo On " & TableName & " (AcademicYearNo)")
        AL.Add(SB.ToString)

        ' Deleting before inserting means a rerun leaves a single registration row for this table
        ' name instead of a duplicate.
        AL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        AL.Add("Insert into tblSyncTables values ('" & TableName & "',3)")

        Return AL
    End Function

    ''' <summary>
    ''' Copies this year's current GUID into the new term as its foreign key, then returns the term
    ''' so the caller can fill it in. Terms added before a later change to AcademicYear keep the old
    ''' value.
    ''' </summary>
    Public Function AddAcademicYearTerm() As AcademicYearTermModel
        Dim XtrM As New AcademicYearTermModel
        XtrM.AcademicYear = AcademicYear
        AcademicYearTermModels.Add(XtrM)
        Return XtrM
    End Function

End Class
