' Defines the serialisable record for one term of an academic year, together with the SQLite
' statements that create its local table. The constructor fills every property with a usable
' default, so a new instance already has its own key and no break or invoicing dates.
' GetCreateSQLite returns its statements in the order they must run: the table, then the index on
' that table, then the rows that register the table in tblSyncTables.
Imports System.Runtime.Serialization
Imports System.Text

Public Class AcademicYearTermModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Variables"
    ''' <summary>
    ''' Property order matches the column order in GetCreateSQLite, and each Guid property is stored
    ''' in a text column.
    ''' </summary>
    <DataMember()> Public Property AcademicYearTerm As Guid
    <DataMember()> Public Property AcademicYearTermDsc As String
    <DataMember()> Public Property AcademicYear As Guid
    <DataMember()> Public Property TermNo As Byte
    <DataMember()> Public Property FromDate As Date
    <DataMember()> Public Property ToDate As Date
    ''' <summary>
    ''' Each break and invoicing date is Nullable, so Nothing means the date is unset; the matching
    ''' columns are the only date columns declared NULL.
    ''' </summary>
    <DataMember()> Public Property BreakFromDate As Nullable(Of Date)
    <DataMember()> Public Property BreakToDate As Nullable(Of Date)
    <DataMember()> Public Property DefaultFirstSession As Date
    <DataMember()> Public Property DefaultSessions As Byte
    <DataMember()> Public Property BreakFromDate1 As Nullable(Of Date)
    <DataMember()> Public Property BreakToDate1 As Nullable(Of Date)
    <DataMember()> Public Property BreakFromDate2 As Nullable(Of Date)
    <DataMember()> Public Property BreakToDate2 As Nullable(Of Date)
    <DataMember()> Public Property OpenOrganisationInvoicing As Nullable(Of Date)
    <DataMember()> Public Property OpenIndividualInvoicing As Nullable(Of Date)
    <DataMember()> Public Property OpenOrganisationApplicationInvoicing As Nullable(Of Date)
    <DataMember()> Public Property OpenIndividualApplicationInvoicing As Nullable(Of Date)
#End Region

#Region "Default Values"

    ''' <summary>
    ''' A new Guid gives each instance its own key before it is saved, while AcademicYear stays
    ''' Guid.Empty until a caller links the term to a year; all three non-nullable dates start at
    ''' the current local time.
    ''' </summary>
    Sub New()
        Me.AcademicYearTerm = Guid.NewGuid
        Me.AcademicYearTermDsc = ""
        Me.AcademicYear = Guid.Empty
        Me.TermNo = 0
        Me.FromDate = Date.Now
        Me.ToDate = Date.Now
        Me.BreakFromDate = Nothing
        Me.BreakToDate = Nothing
        Me.DefaultFirstSession = Date.Now
        Me.DefaultSessions = 0
        Me.BreakFromDate1 = Nothing
        Me.BreakToDate1 = Nothing
        Me.BreakFromDate2 = Nothing
        Me.BreakToDate2 = Nothing
        Me.OpenOrganisationInvoicing = Nothing
        Me.OpenIndividualInvoicing = Nothing
        Me.OpenOrganisationApplicationInvoicing = Nothing
        Me.OpenIndividualApplicationInvoicing = Nothing
    End Sub

#End Region

#Region "Shared Functions"

    ''' <summary>
    ''' Returns the statements rather than running them, so the caller decides when to execute them;
    ''' passing True builds tblAcademicYearTermMaster and an index named
    ''' tblAcademicYearTermMaster_AcademicYear.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim tblName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then tblName = tblName & "Master"
        Dim aryTables As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & tblName & "(")
        sb.AppendLine("  [AcademicYearTerm] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [AcademicYearTermDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        sb.AppendLine("  [TermNo] [tinyint]  Not NULL, ")
        sb.AppendLine("  [FromDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [ToDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [BreakFromDate] [datetime]  NULL, ")
        sb.AppendLine("  [BreakToDate] [datetime]  NULL, ")
        sb.AppendLine("  [DefaultFirstSession] [datetime]  Not NULL, ")
        sb.AppendLine("  [DefaultSessions] [tinyint]  Not NULL, ")
        sb.AppendLine("  [BreakFromDate1] [datetime]  NULL, ")
        sb.AppendLine("  [BreakToDate1] [datetime]  NULL, ")
        sb.AppendLine("  [BreakFromDate2] [datetime]  NULL, ")
        sb.AppendLine("  [BreakToDate2] [datetime]  NULL, ")
        sb.AppendLine("  [OpenOrganisationInvoicing] [datetime]  NULL, ")
        sb.AppendLine("  [OpenIndividualInvoicing] [datetime]  NULL, ")
        sb.AppendLine("  [OpenOrganisationApplicationInvoicing] [datetime]  NULL, ")
        sb.AppendLine("  [OpenIndividualApplicationInvoicing] [datetime]  NULL, ")
        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime exist only in the table and have no
        ' matching property in this class.
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        aryTables.Add(sb.ToString)

        ' A fresh builder keeps the CREATE TABLE text out of the index statement; the index must
        ' come after the table it names.
        sb = new System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & tblName & "_AcademicYear " & "On " & tblName & " (AcademicYear)")
        aryTables.Add(sb.ToString)

        ' Deleting first leaves exactly one tblSyncTables row for this table name, even if the
        ' statements are run more than once.
        aryTables.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        aryTables.Add("Insert into tblSyncTables values ('" & tblName & "',2)")
        Return aryTables
    End Function

#End Region

End Class
