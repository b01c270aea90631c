Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client-side access to ApplicationAuditionItem records through the web API, in the form of the other record
''' proxies (AuditionApplicantItemProxy): one record by its key, lists by each link the view models
''' read, and updates of one record or a list.
''' </summary>
Public Class ApplicationAuditionItemProxy
Inherits TortenixBaseProxy

    Public Sub New()
    End Sub
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
    Public Async Function GetApplicationAuditionItemAsync(ApplicationAuditionItem As Guid) As Threading.Tasks.Task(Of ServerModelReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("ApplicationAuditionItem={0}", ApplicationAuditionItem)
        Return Await GetModelAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelList", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByApplicationLineAsync(ApplicationLine As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("ApplicationLine={0}", ApplicationLine)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByApplicationLine", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByExamBoardAsync(ExamBoard As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("ExamBoard={0}", ExamBoard)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByExamBoard", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByExamBoardGradeAsync(ExamBoardGrade As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByExamBoardGrade", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("ExamBoardGradeCurrentEstimate={0}", ExamBoardGradeCurrentEstimate)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByExamBoardGradeCurrentEstimate", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByGenreAsync(Genre As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("Genre={0}", Genre)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByGenre", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemByLearningDurationAsync(LearningDuration As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("LearningDuration={0}", LearningDuration)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListByLearningDuration", webAPICall).ConfigureAwait(False)
    End Function
    Public Async Function GetApplicationAuditionItemBySubjectAsync(Subject As Guid) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim webAPICall As String = String.Format("Subject={0}", Subject)
        Return Await GetModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemModelListBySubject", webAPICall).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Change tracking is accepted only after the server reports success.
    ''' </summary>
    Public Async Function UpdateApplicationAuditionItemAsync(ApplicationAuditionItemModel As ApplicationAuditionItemModel) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", ApplicationAuditionItemModel).ConfigureAwait(False)
        If reply.Success Then ApplicationAuditionItemModel.AcceptAllChanges()
        Return reply
    End Function
    ''' <summary>
    ''' Only added, modified or deleted models are sent; they accept their changes on success.
    ''' </summary>
    Public Async Function UpdateApplicationAuditionItemListAsync(ApplicationAuditionItemModels As List(Of ApplicationAuditionItemModel)) As Threading.Tasks.Task(Of ServerReplyContext)
        If ApplicationAuditionItemModels.Count > 0 Then
            Dim listToSend As List(Of ApplicationAuditionItemModel) = ApplicationAuditionItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim reply As ServerReplyContext = Await UpdateModelListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", listToSend).ConfigureAwait(False)
            If reply.Success Then
                For Each m As ApplicationAuditionItemModel In listToSend
                    m.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

End Class
