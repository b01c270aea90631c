' Wraps the inherited proxy calls for exam board subject records, turning each request's arguments
' into a query string and handing it, with a route and the UseMaster flag, to GetAsync,
' GetListAsync, UpdateAsync or UpdateListAsync. The update methods send models to the server and,
' only when the reply reports success, call AcceptAllChanges so the models' change tracking
' matches what was saved.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ExamBoardSubjectProxy
  Inherits TortenixBaseProxy

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(APIKey As String)
    ' The base constructor runs before the key is stored, so any setup in the base class happens
    ' first.
    MyBase.New()
    Me.APIKey = APIKey
  End Sub

#Region " READ "
  Public Async Function GetExamBoardSubjectListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))

    ' Booleans and integers are interpolated as text, so IncludeArchive True, Offset 20 and Take
    ' 10 give "IncludeArchive=True&Offset=20&Take=10".
    Dim parameter As String =
        $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

    Return Await GetListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectListAsync",
                                                        parameter, UseMaster).ConfigureAwait(False)

  End Function
  Public Async Function GetExamBoardSubjectAsync(ExamBoardSubject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamBoardSubjectModel))

    Dim parameter As String =
        $"ExamBoardSubject={ExamBoardSubject}"

    ' The single-record route is just "ExamBoardSubject", unlike the list routes, which append the
    ' method name.
    Return Await GetAsync(Of ExamBoardSubjectModel)("ExamBoardSubject",
                                                    parameter, UseMaster).ConfigureAwait(False)


  End Function
  Public Async Function GetExamBoardSubjectByExamBoardAsync(ExamBoard As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))

    Dim parameter As String =
        $"ExamBoard={ExamBoard}"

    Return Await GetListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectByExamBoardAsync",
                                                        parameter, UseMaster).ConfigureAwait(False)

  End Function
  Public Async Function GetExamBoardSubjectBySubjectAsync(Subject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))

    Dim parameter As String =
        $"Subject={Subject}"

    Return Await GetListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectBySubjectAsync",
                                                        parameter, UseMaster).ConfigureAwait(False)


  End Function
#End Region

#Region "UPDATE"

  Public Async Function UpdateExamBoardSubjectAsync(ExamBoardSubjectModel As ExamBoardSubjectModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim cmd As ServerReplyContext

    cmd = Await UpdateAsync("ExamBoardSubject",
                            ExamBoardSubjectModel,
                            UseMaster).ConfigureAwait(False)

    ' A failed update leaves the model still marked as changed, so it can be sent again.
    If cmd.Success Then ExamBoardSubjectModel.AcceptAllChanges()

    Return cmd
  End Function

  Public Async Function UpdateExamBoardSubjectListAsync(ExamBoardSubjectModels As List(Of ExamBoardSubjectModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    If ExamBoardSubjectModels.Count > 0 Then
      ' Unchanged models are left out; if the list has items but none changed, UpdateListAsync is
      ' still called with an empty list.
      Dim ModifiedModels = (From m In ExamBoardSubjectModels
                            Where m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim cmd = Await UpdateListAsync("ExamBoardSubject",
                                      ModifiedModels,
                                      UseMaster).ConfigureAwait(False)
      If cmd.Success Then
        ' Only the models that were sent have their changes accepted.
        For Each m In ModifiedModels
          m.AcceptAllChanges()
        Next
      End If
      Return cmd
    Else
      ' An empty input list returns a new reply without contacting the server.
      Return New ServerReplyContext()
    End If

  End Function
#End Region

End Class
