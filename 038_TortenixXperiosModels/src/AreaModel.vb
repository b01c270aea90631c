' Models an area record with only a key and a description, and builds the SQLite script for its
' table. The overrides return AreaDsc, the fixed name tblArea and the Area key for use through
' RecordCardBaseModel. GetCreateSQLite returns three statements, the table creation and then the
' sync registration, which are meant to run in order.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Text

Public Class AreaModel
    Inherits RecordCardBaseModel


#Region "Properties"

    <DataMember()> Public property Area as Guid			'Unique Record ID
    <DataMember()> Public property AreaDsc as String			'Description

#End Region


    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AreaDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblArea"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Area
        End Get
    End Property

    Public Sub New()

        'Initialise Database Fields
        Area = Guid.NewGuid()		'Unique Record ID
        AreaDsc = ""		'Description
        Archive = False		'The record is no longer required and is not available in lookups. 

    End Sub


    Public Shared Function GetCreateSQLite(UseMasterDatabase as Boolean) as List(Of String)

        Dim tblName as String = "tblArea"
        ' Picks between tblArea and tblAreaMaster, while RecordTypeTable returns tblArea in either
        ' case.
        If UseMasterDatabase then tblName = tblName & "Master"
        Dim rtn as New List(Of String)
        Dim sql as New StringBuilder

        sql.AppendLine("CREATE TABLE " & tblName & "(")
        sql.AppendLine("  [Area] [text]  Not NULL Primary Key, ")
        sql.AppendLine("  [AreaDsc] [nvarchar]  Not NULL, ")
        sql.AppendLine("  [Archive] [bit]  Not NULL, ")
        sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        ' The two timestamp columns allow NULL, unlike every other column in the table.
        sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        rtn.Add(sql.ToString)

        rtn.Add("delete from tblSyncTables where TableName='" & tblName & "'")
        rtn.Add("Insert into tblSyncTables values ('" & tblName & "',1)")


        Return rtn

    End Function


End Class
