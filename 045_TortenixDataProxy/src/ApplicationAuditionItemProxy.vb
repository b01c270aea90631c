' Client-side proxy for the ApplicationAuditionItem server resource, built entirely on the request
' helpers inherited from TortenixBaseProxy. Each read method formats its arguments into a query
' string and passes it to GetListAsync or GetAsync, together with a route and the UseMaster flag.
' The typed reply is returned unchanged. The write methods send models through UpdateAsync or
' UpdateListAsync and, only when the reply reports success, call AcceptAllChanges so the models'
' change tracking matches what the server accepted. Every awaited call uses ConfigureAwait(False),
' so continuations do not resume on the caller's synchronization context.
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ApplicationAuditionItemProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The base class's parameterless constructor still runs implicitly before this line, so the
    ''' key assigned here is the final value.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region " ApplicationAuditionItem Get "
    ''' <summary>
    ''' Pages through all items. The interpolation writes the Boolean as True or False and the
    ''' integers in decimal, so IncludeArchive=False, Offset=20, Take=10 becomes
    ''' IncludeArchive=False&amp;Offset=20&amp;Take=10, the third page of ten when offsets start at
    ''' zero.
    ''' </summary>
    Public Async Function GetApplicationAuditionItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemListAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single item. Unlike the list methods, the route here is only the resource name,
    ''' with no method suffix. The Guid is written in its default hyphenated form as the
    ''' ApplicationAuditionItem argument.
    ''' </summary>
    Public Async Function GetApplicationAuditionItemAsync(ApplicationAuditionItem As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"ApplicationAuditionItem={ApplicationAuditionItem}"
        Return Await Me.GetAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Lists items filtered by one related key. Each By method that follows uses the same pattern:
    ''' the query key and the route suffix are both named after the filter, and UseMaster is passed
    ''' through untouched.
    ''' </summary>
    Public Async Function GetApplicationAuditionItemByApplicationLineAsync(ApplicationLine As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"ApplicationLine={ApplicationLine}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByApplicationLineAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemByExamBoardAsync(ExamBoard As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"ExamBoard={ExamBoard}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByExamBoardAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemByExamBoardGradeAsync(ExamBoardGrade As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"ExamBoardGrade={ExamBoardGrade}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByExamBoardGradeAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"ExamBoardGradeCurrentEstimate={ExamBoardGradeCurrentEstimate}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByExamBoardGradeCurrentEstimateAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemByGenreAsync(Genre As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"Genre={Genre}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByGenreAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemByLearningDurationAsync(LearningDuration As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"LearningDuration={LearningDuration}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemByLearningDurationAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetApplicationAuditionItemBySubjectAsync(Subject As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationAuditionItemModel))
        Dim listArgs As String = $"Subject={Subject}"
        Return Await Me.GetListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem/GetApplicationAuditionItemBySubjectAsync", listArgs, UseMaster).ConfigureAwait(False)
    End Function
#End Region

#Region " ApplicationAuditionItem Set "
    ''' <summary>
    ''' If the update fails, the model keeps its pending added, modified or deleted state, so the
    ''' same model can be passed in again to retry.
    ''' </summary>
    Public Async Function UpdateApplicationAuditionItemAsync(ApplicationAuditionItemModel As ApplicationAuditionItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim updateCmd = Await Me.UpdateAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", ApplicationAuditionItemModel, UseMaster).ConfigureAwait(False)
        If updateCmd.Success Then ApplicationAuditionItemModel.AcceptAllChanges()
        Return updateCmd
    End Function

    ''' <summary>
    ''' An empty input list returns a new ServerReplyContext at once, without sending a request.
    ''' </summary>
    Public Async Function UpdateApplicationAuditionItemListAsync(ApplicationAuditionItemModels As List(Of ApplicationAuditionItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ApplicationAuditionItemModels.Count > 0 Then
            ' Only models with pending changes are sent. A non-empty list in which nothing has
            ' changed still sends the request, with an empty list.
            Dim models = ApplicationAuditionItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim updateCmd = Await Me.UpdateListAsync(Of ApplicationAuditionItemModel)("ApplicationAuditionItem", models, UseMaster).ConfigureAwait(False)
            ' Changes are accepted only for the filtered models and only after the whole batch
            ' reports success. Models that were left out had no pending changes to accept.
            If updateCmd.Success Then
                For Each model In models
                    model.AcceptAllChanges()
                Next
            End If
            Return updateCmd
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

End Class
