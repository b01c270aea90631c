' Looks up study members for lookup lists in the local SQLite database by matching one Guid
' column, either VATCode or Bursary1, and skips rows with RecordDeleted set. Each method first
' calls ValidateLocalTable. It then picks the normal or Master table and builds the query from
' LookupSQL plus its own where clause and sort order. Each matching row goes through ReadLookup
' into the reply's ModelList. Both methods run on the shared LocalDatabase.LocalDatabaseConnection
' and report failures through the reply's ErrorContext rather than throwing.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy
    Public Async Function StudyMemberLookupByVATCodeAsync(VATCode As Guid,
                                         Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))

        Dim ServerReply As New ServerModelListReplyContext(Of LKStudyMemberModel)()

        ' Validation runs before any SQL is built, and a failure returns at once with an empty
        ' ModelList and the validation's error context.
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = False Then
            ServerReply.Success = False
            ServerReply.ErrorContext = ValidateResponse.ErrorContext
            Return ServerReply
        End If

        Dim TableName As String = "tblStudyMember"
        ' For example, with UseMasterDatabase True the name becomes "tblStudyMemberMaster", which
        ' then qualifies the filter and default sort columns.
        If UseMasterDatabase Then TableName &= "Master"

        Dim CommandText As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder
        ' An empty configured sort order falls back to ordering by the Study column of whichever
        ' table was chosen.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".Study"

        CommandText = Me.LookupSQL(UseMasterDatabase)
        ' The filter is appended after LookupSQL's text, and only rows whose RecordDeleted equals
        ' 0 match.
        CommandText &= " where " & TableName & _
                            ".VATCode = @VATCode and " & TableName & ".RecordDeleted=0 " & SortOrder

        Dim Command As New SqliteCommand(CommandText, _
                                         LocalDatabase.LocalDatabaseConnection)

        Using Command
            Try
                Command.CommandType = CommandType.Text
                ' The Guid is bound as its default string form, so a match needs the column to
                ' hold Guids as text in that same format.
                Command.Parameters.AddWithValue("@VATCode", VATCode.ToString())
                Using DR As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DR.Read
                        ' Zero matching rows leave Success untouched and return an empty list.
                        ServerReply.ModelList.Add(ReadLookup(DR))
                    Loop
                End Using
            Catch ex As Exception
                ServerReply.Success = False
                ServerReply.ErrorContext = GetErrorContext(ex, _
                           System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' Rows read before a failure stay in ModelList, and the command's description is
                ' attached to help trace the failing SQL.
                ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return ServerReply

    End Function
    ''' <summary>
    ''' Works exactly like the VATCode lookup but filters on the Bursary1 column.
    ''' </summary>
    Public Async Function StudyMemberLookupByBursary1Async(Bursary1 As Guid,
                                         Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))

        Dim ServerReply As New ServerModelListReplyContext(Of LKStudyMemberModel)()

        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If ValidateResponse.Success = False Then
            ServerReply.Success = False
            ServerReply.ErrorContext = ValidateResponse.ErrorContext

            Return ServerReply

        End If

        Dim TableName As String = "tblStudyMember"
        If UseMasterDatabase Then TableName &= "Master"

        Dim CommandText As String = ""

        Dim SortOrder As String = Me.GetLookupListSortOrder
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".Study"

        CommandText = Me.LookupSQL(UseMasterDatabase)
        CommandText &= " where " & TableName & _
                            ".Bursary1 = @Bursary1 and " & TableName & ".RecordDeleted=0 " & SortOrder

        Dim Command As New SqliteCommand(CommandText, _
                                         LocalDatabase.LocalDatabaseConnection)

        Using Command
            Try
                Command.CommandType = CommandType.Text
                ' Bursary1 is bound as text, the same way as VATCode in the other lookup.
                Command.Parameters.AddWithValue("@Bursary1", Bursary1.ToString())
                Using DR As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DR.Read
                        ServerReply.ModelList.Add(ReadLookup(DR))
                    Loop
                End Using
            Catch ex As Exception
                ServerReply.Success = False
                ServerReply.ErrorContext = GetErrorContext(ex, _
                           System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ServerReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return ServerReply

    End Function
End Class
