Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Text
Imports Tortenix.Xperios.Core


''' <summary>
''' An exam board record card. Its grades and centres travel with it in the two lists, but each
''' is stored in its own table, linked back by ExamBoard.
''' </summary>
Public Class ExamBoardModel
    Inherits RecordCardBaseModel


    ''' <summary>
    ''' Unique ExamBoard field.<br></br>
    ''' This field is mapped to the table tblExamBoard.
    ''' </summary>
    ''' <value>This property Unique ExamBoard field. is a Guid. </value>
    ''' <remarks>This property maps to the field tblExamBoard.ExamBoard and is a Object type of System.Guid. </remarks>
    <DataMember()> Public Property ExamBoard As Guid = Guid.NewGuid

    ''' <summary>
    ''' ExamBoardName field.<br></br>
    ''' This field is mapped to the table tblExamBoard.
    ''' </summary>
    ''' <value>This property ExamBoardName field. is a String. </value>
    ''' <remarks>This property maps to the field tblExamBoard.ExamBoardName and is a Object type of System.String. </remarks>
    <DataMember()> Public Property ExamBoardName As String = ""

    ''' <summary>
    ''' These lists are serialized with the board but have no column in tblExamBoard. Each child
    ''' is stored through its own model's table.
    ''' </summary>
    <DataMember()> Public Property ExamBoardGradeModels As New List(Of ExamBoardGradeModel)
    <DataMember()> Public Property ExamBoardCentreModels As New List(Of ExamBoardCentreModel)

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' Empty for a new board until ExamBoardName is set.
            Return ExamBoardName
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblExamBoard"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ExamBoard
        End Get
    End Property

    ''' <summary>
    ''' A new board starts unarchived, matching the NOT NULL Archive column.
    ''' </summary>
    Public Sub New()
        Archive = False
    End Sub

    ''' <summary>
    ''' Unlike the child tables, this creates no index: tblExamBoard has no link column to look
    ''' up by. "Master" is appended when UseMasterDatabase is set. Delete-then-insert keeps one
    ''' tblSyncTables row per table.
    ''' </summary>
    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim FileTable As String = "tblExamBoard"
        If UseMasterDatabase = True Then
            FileTable &= "Master"
        End If
        Dim oList As New List(Of String)
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("CREATE TABLE " & FileTable & "(")
        sSQL.AppendLine("  [ExamBoard] [text]  Not NULL Primary Key, ")
        sSQL.AppendLine("  [ExamBoardName] [nvarchar]  Not NULL, ")
        sSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
        sSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(sSQL.ToString)
        oList.Add("delete from tblSyncTables where TableName='" & FileTable & "'")
        oList.Add("Insert into tblSyncTables values ('" & FileTable & "',1)")
        Return oList
    End Function

    ''' <summary>
    ''' The child copies ExamBoard at the moment it is added. Changing ExamBoard later does not
    ''' update grades already in the list. Each call adds a new grade with its own Guid; nothing
    ''' checks for duplicates.
    ''' </summary>
    Function AddExamBoardGrade() As ExamBoardGradeModel
        Dim oMdl As New ExamBoardGradeModel
        oMdl.ExamBoard = ExamBoard
        ExamBoardGradeModels.Add(oMdl)
        Return oMdl
    End Function
    ''' <summary>
    ''' The centre copies the board's current ExamBoard. Children added earlier keep the old
    ''' value if ExamBoard changes. Each call adds a new centre.
    ''' </summary>
    Function AddExamBoardCentre() As ExamBoardCentreModel
        Dim oMdl As New ExamBoardCentreModel
        oMdl.ExamBoard = ExamBoard
        ExamBoardCentreModels.Add(oMdl)
        Return oMdl
    End Function
End Class
