' Holds one pupil's attendance at a school or other establishment over a date range, exposed
' through DataMember properties for data-contract serialization. It also builds the SQLite
' statements that create its table, three indexes and a tblSyncTables entry. GetCreateSQLite is
' shared, so no instance is needed, and its list puts the table first because every later
' statement names it.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class PupilSchoolModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property PupilSchool As System.Guid = System.Guid.NewGuid

    <DataMember()>
    Public Property SchoolID As System.Nullable(Of System.Guid) = Nothing

    <DataMember()>
    Public Property PupilID As System.Guid = System.Guid.Empty

    <DataMember()>
    Public Property EducationEstablishment As System.String = ""

    ''' <summary>
    ''' Defaults to the local clock at construction, while EndDate stays Nothing until set and maps
    ''' to the NULL-allowed column.
    ''' </summary>
    <DataMember()>
    Public Property StartDate As System.DateTime = System.DateTime.Now

    <DataMember()>
    Public Property EndDate As System.Nullable(Of System.DateTime) = Nothing

    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)

        ' With UseMasterDatabase True the name becomes "tblPupilSchoolMaster", and each index name
        ' below takes that prefix, e.g. "tblPupilSchoolMaster_PupilID".
        Dim Tablename As String = "tblPupilSchool"
        If UseMasterDatabase Then
            Tablename &= "Master"
        End If

        Dim MyList As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("CREATE TABLE " & Tablename & "(")
        sb.AppendLine("  [PupilSchool] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [SchoolID] [text]  NULL, ")
        sb.AppendLine("  [PupilID] [text]  Not NULL, ")
        sb.AppendLine("  [EducationEstablishment] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [StartDate] [datetime]  Not NULL, ")
        sb.AppendLine("  [EndDate] [datetime]  NULL, ")
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        MyList.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_PupilID On " & Tablename & " (PupilID)")
        MyList.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_SchoolID On " & Tablename & " (SchoolID)")
        MyList.Add(sb.ToString)

        sb = New System.Text.StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_PupilIDStartDate On " & Tablename & " (PupilID,StartDate)")
        MyList.Add(sb.ToString)

        ' Deleting before inserting leaves a single tblSyncTables row for this table name even
        ' when the statements are run again.
        MyList.Add("delete from tblSyncTables where TableName='" & Tablename & "'")
        MyList.Add("Insert into tblSyncTables values ('" & Tablename & "',2)")

        Return MyList

    End Function

End Class
