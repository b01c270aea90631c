' Represents a study record card with dates, status, VAT code and instructions, and owns the
' StudyItemModels list of its items. The RecordType overrides expose StudyDsc, the tblStudy name
' and the Study Guid through members declared by RecordCardBaseModel. GetCreateSQLite builds the
' SQLite table, its three indexes and the tblSyncTables registration; the child items are not part
' of that script. AddStudyItem creates a child that is already keyed to this study.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class StudyModel
    Inherits RecordCardBaseModel

#Region " Standard Properties "

    <DataMember()> Public Property Study As Guid = Guid.NewGuid
    <DataMember()> Public Property StudyDsc As String = ""
    <DataMember()> Public Property StudyCode As String = ""
    <DataMember()> Public Property ServiceType As Guid = Guid.Empty
    ''' <summary>
    ''' StartDate, EndDate and PaymentDueBy all take the clock time at construction, so a new study
    ''' starts and ends at the same moment until these are set.
    ''' </summary>
    <DataMember()> Public Property StartDate As DateTime = Date.Now
    <DataMember()> Public Property EndDate As DateTime = Date.Now
    <DataMember()> Public Property AcademicYear As Guid = Guid.Empty
    <DataMember()> Public Property Instructions As String = ""
    ' Load state of the long text fields that the V5 record cards read on demand: _Read once
    ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
    Public Property Instructions_Modified As Boolean = False
    Public Property Instructions_Read As Boolean = False
    Public Property Instructions_Reading As Boolean = False
    ''' <summary>
    ''' New studies default to Live, the L code; StudyStatusEnum defines one other code, P.
    ''' </summary>
    <DataMember()> Public Property StudyStatus As String = StudyStatusEnum.Live
    <DataMember()> Public Property VATCode As Guid = Guid.Empty
    <DataMember()> Public Property PaymentDueBy As Date = Date.Now
    <DataMember()> Public Property OfferInstallments As Boolean = False
    <DataMember()> Public Property Tags As String = ""

#End Region

    Public Sub New()
        ' Archive is inherited. Setting it here gives a value for the Archive bit column, which is
        ' Not NULL.
        Me.Archive = False
    End Sub

    Public Class StudyStatusEnum
        Public Const Live As String = "L"
        Public Const Pending As String = "P"
    End Class

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.StudyDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            ' Returns tblStudy regardless of UseMasterDatabase, which only affects the create
            ' script.
            Return "tblStudy"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.Study
        End Get
    End Property

    ''' <summary>
    ''' Indexes only the three Guid link columns, AcademicYear, ServiceType and VATCode; StudyCode
    ''' and StudyStatus get no index. With True, every name gains the Master suffix, e.g.
    ''' tblStudyMaster_VATCode.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblStudy"
        If UseMasterDatabase Then TableName &= "Master"
        Dim ReturnList As New List(Of String)
        Dim strSQL As New Text.StringBuilder
        strSQL.AppendLine("CREATE TABLE " & TableName & "(")
        strSQL.AppendLine("  [Study] [text]  Not NULL Primary Key, ")
        strSQL.AppendLine("  [StudyDsc] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [StudyCode] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [ServiceType] [text]  Not NULL, ")
        strSQL.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        strSQL.AppendLine("  [EndDate] [datetime]  Not NULL, ")
        strSQL.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        strSQL.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [StudyStatus] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [VATCode] [text]  Not NULL, ")
        strSQL.AppendLine("  [PaymentDueBy] [datetime]  Not NULL, ")
        strSQL.AppendLine("  [OfferInstallments] [bit]  Not NULL, ")
        strSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
        strSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        strSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        strSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        strSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
        ReturnList.Add(strSQL.ToString)

        strSQL = New Text.StringBuilder
        strSQL.AppendLine("CREATE INDEX " & TableName & "_VATCode On " & TableName & " (VATCode)")
        ReturnList.Add(strSQL.ToString)

        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ' The registration pair matches the other tables, but the second value here is 1 rather
        ' than the 3 used by the member tables.
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function

    ''' <summary>
    ''' Serialized with the study but has no column in tblStudy. It starts as an empty list, so
    ''' AddStudyItem can add to it straight away.
    ''' </summary>
    <DataMember()> Public Property StudyItemModels As List(Of StudyItemModel) = New List(Of StudyItemModel)
    ''' <summary>
    ''' Copies the current Study key into the new item before adding it. If Study is reassigned
    ''' afterwards, items added earlier keep the old key.
    ''' </summary>
    Public Function AddStudyItem() As StudyItemModel
        Dim NewItem As New StudyItemModel
        NewItem.Study = Me.Study
        Me.StudyItemModels.Add(NewItem)
        Return NewItem
    End Function

End Class
