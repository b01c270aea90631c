' Defines two serializable models: observation questions, and the answers recorded against them.
' Each model can also emit the SQLite statements that build its local table.
' VisionObservationQuestionModel holds a question's text, a category key and eight answer texts,
' each paired with a Byte points value. VisionObservationQuestionResponseModel links a response to
' a question and to a category response through Guid keys, and stores a selected answer number and
' notes. Both constructors give a fresh Guid primary key and fill every other field with a
' non-null default, matching the NOT NULL columns that GetCreateSQLite declares, which returns
' statements in the order table, indexes, then a tblSyncTables refresh.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

''' <summary>
''' Answer1 to Answer8 and Answer1Points to Answer8Points are eight fixed pairs rather than a
''' collection, so adding a ninth answer needs three things: a new property pair, a constructor
''' default and a new column in GetCreateSQLite.
''' </summary>
Public Class VisionObservationQuestionModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property VisionObservationQuestion As Guid
    <DataMember>
    Public Property VisionObservationQuestionDsc As String
    <DataMember>
    Public Property VisionObservationQuestionNo As Byte

    <DataMember>
    Public Property VisionObservationCategory As Guid
    <DataMember>
    Public Property QuestionExplanation As String
    <DataMember>
    Public Property Answer1 As String
    <DataMember>
    Public Property Answer2 As String
    <DataMember>
    Public Property Answer3 As String
    <DataMember>
    Public Property Answer4 As String
    <DataMember>
    Public Property Answer5 As String
    <DataMember>
    Public Property Answer6 As String
    <DataMember>
    Public Property Answer7 As String
    <DataMember>
    Public Property Answer8 As String
    <DataMember>
    Public Property Answer1Points As Byte
    <DataMember>
    Public Property Answer2Points As Byte
    <DataMember>
    Public Property Answer3Points As Byte
    <DataMember>
    Public Property Answer4Points As Byte
    <DataMember>
    Public Property Answer5Points As Byte
    <DataMember>
    Public Property Answer6Points As Byte
    <DataMember>
    Public Property Answer7Points As Byte
    <DataMember>
    Public Property Answer8Points As Byte

    ''' <summary>
    ''' Returns this record's own description text rather than a fixed type label, so a new instance
    ''' reports an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionObservationQuestionDsc
        End Get
    End Property
    ''' <summary>
    ''' Always the base table name, even when GetCreateSQLite was asked for the Master variant.
    ''' </summary>
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionObservationQuestion"
        End Get
    End Property
    ''' <summary>
    ''' The record identity is the VisionObservationQuestion Guid, so reassigning that property
    ''' changes which row the record stands for.
    ''' </summary>
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionObservationQuestion
        End Get
    End Property


    Public Sub New()
        ' Each new instance gets its own key, while the category link stays Guid.Empty until a
        ' caller assigns it.
        VisionObservationQuestion = Guid.NewGuid()
        VisionObservationQuestionDsc = ""
        VisionObservationQuestionNo = 0

        VisionObservationCategory = Guid.Empty
        ' Empty strings rather than Nothing keep every text value acceptable to the NOT NULL
        ' nvarchar columns declared below.
        QuestionExplanation = ""
        Answer1 = ""
        Answer2 = ""
        Answer3 = ""
        Answer4 = ""
        Answer5 = ""
        Answer6 = ""
        Answer7 = ""
        Answer8 = ""
        Answer1Points = 0
        Answer2Points = 0
        Answer3Points = 0
        Answer4Points = 0
        Answer5Points = 0
        Answer6Points = 0
        Answer7Points = 0
        Answer8Points = 0

        ' Archive is inherited rather than declared here, and is set so that a new question starts
        ' unarchived.
        Archive = False
    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblVisionObservationQuestion"
        ' With True, the name becomes tblVisionObservationQuestionMaster, and every statement
        ' below uses it, including the index name and the tblSyncTables rows.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Dim _result As New List(Of String)
        Dim _sql As New StringBuilder

        _sql.AppendLine("CREATE TABLE " + TableName + "(")
        ' Guid keys go into [text] columns. By SQLite's affinity rules, [nvarchar] gives TEXT,
        ' [tinyint] gives INTEGER, and [bit], [boolean] and [datetime] give NUMERIC. SQLite does
        ' not enforce the 0 to 255 range of the Byte properties.
        _sql.AppendLine("  [VisionObservationQuestion] [text]  Not NULL Primary Key, ")
        _sql.AppendLine("  [VisionObservationQuestionDsc] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [VisionObservationQuestionNo] [tinyint]  Not NULL, ")

        _sql.AppendLine("  [VisionObservationCategory] [text]  Not NULL, ")
        _sql.AppendLine("  [QuestionExplanation] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer1] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer2] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer3] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer4] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer5] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer6] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer7] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer8] [nvarchar]  Not NULL, ")
        _sql.AppendLine("  [Answer1Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer2Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer3Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer4Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer5Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer6Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer7Points] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Answer8Points] [tinyint]  Not NULL, ")

        _sql.AppendLine("  [Archive] [bit]  Not NULL, ")

        ' RecordDeleted, ModifiedDateTime and LastSyncDateTime have no property in this class; of
        ' the three, only the last two accept NULL.
        _sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")


        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        ' Comes after CREATE TABLE in the list because the index needs the table to exist; with
        ' the default name it is called tblVisionObservationQuestion_VisionObservationCategory.
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservationCategory On " & TableName & " (VisionObservationCategory)")
        _result.Add(_sql.ToString)

        ' Deleting before inserting leaves a single tblSyncTables row for this table name even if
        ' the statements run more than once.
        _result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _result
    End Function

End Class


''' <summary>
''' Declares no Archive column and its constructor does not set Archive; both foreign keys start as
''' Guid.Empty until assigned.
''' </summary>
Public Class VisionObservationQuestionResponseModel
    Inherits ListBaseModel

    <DataMember>
    Public Property VisionObservationQuestionResponse As Guid
    <DataMember>
    Public Property VisionObservationCategoryResponse As Guid
    <DataMember>
    Public Property VisionObservationQuestion As Guid


    <DataMember>
    Public Property SelectedAnswer As Byte
    <DataMember>
    Public Property Notes As String


    Public Sub New()
        VisionObservationQuestionResponse = Guid.NewGuid()
        VisionObservationCategoryResponse = Guid.Empty
        VisionObservationQuestion = Guid.Empty

        SelectedAnswer = 0
        Notes = ""

    End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim TableName As String = "tblVisionObservationQuestionResponse"

        ' With True, the name becomes tblVisionObservationQuestionResponseMaster, which every
        ' later statement uses.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim _result As New List(Of String)
        Dim _sql As New StringBuilder

        _sql.AppendLine("CREATE TABLE " + TableName + "(")
        _sql.AppendLine("  [VisionObservationQuestionResponse] [text]  Not NULL Primary Key, ")
        _sql.AppendLine("  [VisionObservationCategoryResponse] [text]  Not NULL, ")
        _sql.AppendLine("  [VisionObservationQuestion] [text]  Not NULL, ")
        _sql.AppendLine("  [SelectedAnswer] [tinyint]  Not NULL, ")
        _sql.AppendLine("  [Notes] [nvarchar]  Not NULL, ")

        _sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        _sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        _sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservationCategoryResponse On " & TableName & " (VisionObservationCategoryResponse)")
        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservationQuestion On " & TableName & " (VisionObservationQuestion)")
        _result.Add(_sql.ToString)

        _sql = New StringBuilder
        ' The composite index serves lookups that filter on both the category response and the
        ' question, such as finding one question's row within a given category response.
        _sql.AppendLine("CREATE INDEX " & TableName & "_VisionObservationCategoryResponseVisionObservationQuestion On " & TableName & " (VisionObservationCategoryResponse,VisionObservationQuestion)")
        _result.Add(_sql.ToString)

        ' Same delete-then-insert pair as the question table, so repeated runs keep one
        ' tblSyncTables row per name.
        _result.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        _result.Add("Insert into tblSyncTables values ('" & TableName & "',1)")

        Return _result
    End Function

End Class
