' Holds a school category as a record-card model with a Guid key and a description, and builds the
' SQLite statements for its table. The three overrides give the base class the display text, the
' table name and the key. GetCreateSQLite returns the create-table statement followed by the
' tblSyncTables refresh.
Imports System.Runtime.Serialization
Imports System.Text
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class SchoolCategoryModel
    Inherits RecordCardBaseModel


    ''' <summary>
    ''' The ID of the record
    ''' </summary>
    <DataMember()>
    Public Property SchoolCategory As Guid
    ''' <summary>
    ''' Description of the school category
    ''' </summary>
    <DataMember()>
    Public Property SchoolCategoryDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return SchoolCategoryDsc
        End Get
    End Property

    ''' <summary>
    ''' Returns the base table name even when the table was created with the Master suffix.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchoolCategory"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.SchoolCategory
        End Get
    End Property

    Public Sub New()
        SchoolCategory = Guid.NewGuid
        SchoolCategoryDsc = ""
        ' Archive is not declared here, so it comes from the base class.
        Archive = False

    End Sub
    ''' <summary>
    ''' No secondary index is created, so lookups by key rely on the primary key.
    ''' </summary>
    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim lTable = "tblSchoolCategory"
        If UseMasterDatabase Then
            lTable += "Master"
        End If
        Dim lReturn As New List(Of String)
        Dim lSB As New StringBuilder()
        lSB.AppendLine("CREATE TABLE " & lTable & "(")
        lSB.AppendLine("  [SchoolCategory] [text]  Not NULL Primary Key, ")
        lSB.AppendLine("  [SchoolCategoryDsc] [nvarchar]  Not NULL, ")
        lSB.AppendLine("  [Archive] [bit]  Not NULL, ")
        lSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        lSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        lSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lReturn.Add(lSB.ToString())

        lReturn.Add("delete from tblSyncTables where TableName='" & lTable & "'")
        lReturn.Add("Insert into tblSyncTables values ('" & lTable & "',1)")


        Return lReturn

    End Function

End Class
