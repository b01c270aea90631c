' The change logs that CommitExistingActivityAsync (ActivityPlanViewModel.25) commits the plan through.
Partial Public Class ActivityPlanViewModel

    Private m_CurrentActivityPlanYearViewModelProxy As ActivityPlanYearViewModelProxy

    ''' <summary>
    ''' The academic years whose dates were changed while the plan was edited (ChangeLog, by year);
    ''' the plan and its years take their dates.
    ''' </summary>
    Public ReadOnly Property CurrentAcademicYearViewModelProxy As New AcademicYearViewModelProxy

    ''' <summary>
    ''' The plan's years and the lookup rows of those a commit changed.
    ''' </summary>
    Public ReadOnly Property CurrentActivityPlanYearViewModelProxy As ActivityPlanYearViewModelProxy
        Get
            If m_CurrentActivityPlanYearViewModelProxy Is Nothing Then m_CurrentActivityPlanYearViewModelProxy = New ActivityPlanYearViewModelProxy(Me)
            Return m_CurrentActivityPlanYearViewModelProxy
        End Get
    End Property

    ''' <summary>
    ''' The states of the plan years GetAllModfiedItemsAsync lists: added or changed.
    ''' </summary>
    Private ReadOnly Property Os As ObjectStateActionEnum = ObjectStateActionEnum.Added Or ObjectStateActionEnum.Modified

    ''' <summary>
    ''' Saves the plan.
    ''' </summary>
    Public Function CommitModifiedChangesAsync() As Task(Of ServerReplyContext)
        Return SaveDataAsync()
    End Function

End Class

''' <summary>
''' The academic years changed while a plan was edited (ActivityPlanViewModel.CurrentAcademicYearViewModelProxy).
''' </summary>
Public Class AcademicYearViewModelProxy
    Public ReadOnly Property List As New AcademicYearViewModelProxyList
End Class

Public Class AcademicYearViewModelProxyList
    Public ReadOnly Property ChangeLog As New Dictionary(Of Guid, LKAcademicYearViewModel)
End Class

''' <summary>
''' A plan's years as its commit reads them (ActivityPlanViewModel.CurrentActivityPlanYearViewModelProxy).
''' </summary>
Public Class ActivityPlanYearViewModelProxy
    Public Sub New(ActivityPlanViewModel As ActivityPlanViewModel)
        List = New ActivityPlanYearViewModelProxyList(ActivityPlanViewModel)
    End Sub

    Public ReadOnly Property List As ActivityPlanYearViewModelProxyList
End Class

Public Class ActivityPlanYearViewModelProxyList

    Private ReadOnly m_ActivityPlanViewModel As ActivityPlanViewModel

    Public Sub New(ActivityPlanViewModel As ActivityPlanViewModel)
        m_ActivityPlanViewModel = ActivityPlanViewModel
    End Sub

    ''' <summary>
    ''' The proxy the plan's years are saved through, holding their view models.
    ''' </summary>
    Public ReadOnly Property AllItems As List(Of ActivityPlanYearProxy)
        Get
            Dim Proxy As New ActivityPlanYearProxy
            For Each ActivityPlanYearViewModel In m_ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList
                Proxy.ViewModelList(ActivityPlanYearViewModel.ActivityPlanYear) = ActivityPlanYearViewModel
            Next
            Return New List(Of ActivityPlanYearProxy) From {Proxy}
        End Get
    End Property

    ''' <summary>
    ''' The lookup rows of the plan's years GetAllModfiedItemsAsync found changed, by plan year.
    ''' </summary>
    Public ReadOnly Property ChangeLog As New Dictionary(Of Guid, ILKActivityPlanYearModel)

    ''' <summary>
    ''' The plan's year rows, after logging in ChangeLog those whose models were last saved in one of
    ''' the Os states (added, changed), each with the plan's own lookup row.
    ''' </summary>
    Public Async Function GetAllModfiedItemsAsync(Os As ObjectStateActionEnum) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanYearModel))
        Dim Reply As ServerLKModelListReplyContext(Of LKActivityPlanYearModel)
        Using Proxy As New ActivityPlanYearProxy
            Reply = Await Proxy.ActivityPlanYearLookupByActivityPlanAsync(m_ActivityPlanViewModel.ActivityPlan)
        End Using
        If Not Reply.Success Then Return Reply
        Dim Changed = m_ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso
            (((Os And ObjectStateActionEnum.Added) <> 0 AndAlso x.ItemModel.WasAdded) OrElse ((Os And ObjectStateActionEnum.Modified) <> 0 AndAlso x.ItemModel.WasModified))).Select(Function(x) x.ActivityPlanYear).ToList
        For Each Row In Reply.ModelList.Where(Function(x) Changed.Contains(x.ActivityPlanYear))
            Row.ActivityPlanLkvm = m_ActivityPlanViewModel.LKActivityPlanViewModel?.LKActivityPlanModel
            If Row.ActivityPlanLkvm IsNot Nothing Then ChangeLog(Row.ActivityPlanYear) = Row
        Next
        Return Reply
    End Function

End Class
