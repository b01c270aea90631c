' Holds and loads the activity-plan rows returned for a venue, service type, activity and tuition
' start date. GetItemsAsync asks ActivityPlanProxy for the rows, then LoadListAsync rebuilds
' VmList from the reply. Each model becomes an attached item view model, which adds itself to the
' list in its constructor and is then initialised asynchronously. The constructors only wire up
' parent and container references before initialisation and toolbar setup.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlan_SelectByVenueActivityServiceTypeDateViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel)

    Public Sub New()
        MyBase.New
    End Sub

#Region " New Overrides "
    ''' <summary>
    ''' Constructor - in this case we are slightly violating the constructor rules and doing some loading work
    ''' As this type of collection can only be reached by two parents and this collection is also
    ''' the actual Items collection, we need to modify the constructor to take two parameters
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        ' Container-only construction clears both parent view models and marks the collection as
        ' not being a dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted, the updateable parent doubles as the parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Add Function"
    Public Shadows Function Add(
           ByVal ActivityPlan_SelectByVenueActivityServiceTypeDateModel As ActivityPlan_SelectByVenueActivityServiceTypeDateModel
           ) As ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel
        ' The item's constructor already appends it to VmList because Attach is True; the With
        ' initialiser assigns the model only after that constructor, including
        ' InitialiseViewModel, has finished.
        Return New ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel(Me, True) With {
            .ItemModel = ActivityPlan_SelectByVenueActivityServiceTypeDateModel}
    End Function
#End Region

#Region " Shared Load (async) "
    Public Async Function GetItemsAsync(ByVal VenueID As System.Guid, ByVal ServiceType As System.Guid, ByVal Activity As System.Guid, ByVal TuitionStartDate As Date) As Task(Of ServerModelListReplyContext(Of ActivityPlan_SelectByVenueActivityServiceTypeDateModel))
        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlan_SelectByVenueActivityServiceTypeDateModel)
        ServerReply = Await New ActivityPlanProxy(UseMaster, False).SelectByVenueActivityServiceTypeDateAsync(VenueID, ServiceType, Activity, TuitionStartDate)
        Await LoadListAsync(ServerReply)
        ' The reply is returned whether or not it succeeded, so callers can check Success
        ' themselves.
        Return ServerReply
    End Function

    ' loadworker (async)
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityPlan_SelectByVenueActivityServiceTypeDateModel)) As Task
        ' On failure VmList keeps its current items, yet RefreshCollectionList still runs below
        ' and selects the first record of whatever the list holds.
        If ServerReply.Success Then
            VmList.Clear()
            ' Add the models to the VmCollection
            For Each mdl As ActivityPlan_SelectByVenueActivityServiceTypeDateModel In ServerReply.ModelList
                ' No explicit Add is needed, because Attach True makes the constructor append the
                ' item, so VmList follows the order of ServerReply.ModelList; an empty ModelList
                ' leaves the list empty after Clear.
                Dim neweditviewitem As New ActivityPlan_SelectByVenueActivityServiceTypeDateViewModel(Me, True) With {
                .ItemModel = mdl}
                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one at a time.
                Await neweditviewitem.InitialiseDataloadAsync
            Next
            Me.RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)
    End Function
#End Region

End Class
