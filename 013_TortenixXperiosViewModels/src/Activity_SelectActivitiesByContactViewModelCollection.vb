' Fetches the activities linked to one contact from the server and builds a row view model for
' each returned record. GetItemsAsync calls ActivityProxy, passes the reply to LoadListAsync and
' hands the same reply back to the caller. Every constructor that takes parents sets the parent
' links before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class Activity_SelectActivitiesByContactViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Activity_SelectActivitiesByContactViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used when the collection sits in a container only: both parent view model links are cleared
    ''' and it is marked as not a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        'Settings
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False

        'Parents
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise Data   
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.New()

        'Settings
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent doubles as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        'Parents
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise Data   
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a row view model bound to this collection around the given model.
    ''' </summary>
    Public Function Add(ByVal Activity_SelectActivitiesByContactModel As Tortenix.Xperios.Models.Activity_SelectActivitiesByContactModel) As Activity_SelectActivitiesByContactViewModel
        Return New Activity_SelectActivitiesByContactViewModel(Me, True) With {.ItemModel = Activity_SelectActivitiesByContactModel}
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)


    End Sub


    Public Async Function GetItemsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Activity_SelectActivitiesByContactModel))
        ' The base UseMaster setting is passed through to the proxy.
        Dim ServerReply As ServerModelListReplyContext(Of Activity_SelectActivitiesByContactModel) = Await New ActivityProxy(MyBase.UseMaster, False).SelectActivitiesByContactAsync(ContactID)
        Await Me.LoadListAsync(ServerReply)
        'Return Success
        Return ServerReply
    End Function
    ''' <summary>
    ''' On a failed reply VmList keeps its old rows, but the list is still refreshed with the first
    ''' record made current.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Activity_SelectActivitiesByContactModel)) As Task
        'Process Reply
        If ServerReply.Success Then
            'Clear List
            Me.VmList.Clear()
            For Each Activity_SelectActivitiesByContactModel As Activity_SelectActivitiesByContactModel In ServerReply.ModelList
                Dim Activity_SelectActivitiesByContactViewModel As New Activity_SelectActivitiesByContactViewModel(Me, True) With {.ItemModel = Activity_SelectActivitiesByContactModel}
                ' Rows load their data one after another, each awaited before the next starts.
                Await Activity_SelectActivitiesByContactViewModel.InitialiseDataloadAsync
            Next
            MyBase.RaisePropertyChanged("vmList")
        End If
        'Refresh the screen
        Me.RefreshCollectionList(SetCurrentRecordEnum.FIRSTINDEX)
    End Function

End Class
