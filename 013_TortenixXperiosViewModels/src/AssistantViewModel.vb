''' <summary>
''' Dialog view model that passes its issue-related work to an IssueViewModelCollection, which the
''' constructor creates for the given operation mode and initialises at once. Update checks go to
''' the collection. Data loading awaits the collection's load before the base load.
''' </summary>
Public Class AssistantViewModel
    Inherits DialogViewModel

    Public Sub New(ByVal OperationMode As TortenixEnums.AssistanceOperationModeEnum)
        MyBase.New()

        IssueViewModelCollection = New IssueViewModelCollection(Me, OperationMode)
        IssueViewModelCollection.InitialiseViewModel()

    End Sub

    Private m_IssueViewModelCollection As IssueViewModelCollection
    Public Property IssueViewModelCollection As IssueViewModelCollection
        Get
            Return m_IssueViewModelCollection
        End Get
        Set(value As IssueViewModelCollection)
            m_IssueViewModelCollection = value
        End Set
    End Property

    Public Overrides Function UpdateRequiredAsync() As Task(Of Boolean)
        Return IssueViewModelCollection.UpdateRequiredAsync()
    End Function

    Public Overrides Sub ContainerClosing()
        ' The display container's popout flag is cleared before the base closing logic runs.
        DisplayContainerViewModel.IsPopout = False
        MyBase.ContainerClosing()
    End Sub

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer wins unless it is Nothing; only then does the collection decide the
        ' tool's visibility.
        Return If(MyBase.ShowToolBarTool(ToolBarItemKey), IssueViewModelCollection.ShowToolBarTool(ToolBarItemKey))
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext = Await IssueViewModelCollection.InitialiseDataloadAsync()

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

End Class
