' Holds one agreement record that ties a teacher contract to an academic year and, optionally, a
' term, and builds the SQLite statements for its table. The properties match the table columns by
' name. Guids are stored as text, and the nullable term property matches the one nullable key
' column.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TeacherContractAgreementModel
    Inherits ListBaseModel

    <DataMember>
    Public Property TeacherContractAgreement As Guid = Guid.NewGuid()

    <DataMember>
    Public Property TeacherContract As Guid = Guid.Empty

    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    ''' <summary>
    ''' Nothing means the agreement covers the year as a whole and is stored as NULL.
    ''' </summary>
    <DataMember>
    Public Property AcademicYearTerm As Guid? = Nothing

    ''' <summary>
    ''' Takes the local date and time when the object is built, not midnight.
    ''' </summary>
    <DataMember>
    Public Property AgreementDate As Date = Date.Now

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Creates the table, then its three indexes, then the tblSyncTables rows. The indexes must
    ''' come after the table they name. Each index name starts with the table name, so the master
    ''' and normal copies can live in one SQLite database without name clashes.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblTeacherContractAgreement"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        Dim ReturnList As New List(Of String)
        Dim sb As New System.Text.StringBuilder

        sb.AppendLine("CREATE TABLE " & TableName & "(")
        sb.AppendLine("  [TeacherContractAgreement] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [TeacherContract] [text]  Not NULL, ")
        sb.AppendLine("  [AcademicYear] [text]  Not NULL, ")
        sb.AppendLine("  [AcademicYearTerm] [text]  NULL, ")
        sb.AppendLine("  [AgreementDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_AcademicYear On " & TableName & " (AcademicYear)")
        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_AcademicYearTerm On " & TableName & " (AcademicYearTerm)")
        ReturnList.Add(sb.ToString)

        sb = New System.Text.StringBuilder

        sb.AppendLine("CREATE INDEX " & TableName & "_TeacherContract On " & TableName & " (TeacherContract)")
        ReturnList.Add(sb.ToString)

        ' Deletes before inserting, so running this again leaves one sync row for the table.
        ReturnList.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        ReturnList.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return ReturnList
    End Function
End Class
