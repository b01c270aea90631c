Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Hire_SelectSchoolAssignedResourcesViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_SelectSchoolAssignedResourcesViewModel)

#Region "Constructors..."
    ''' <summary>
    ''' Sets no parents and skips InitialiseViewModel and DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'Ensure flags reflect that this is a not a dependant item.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise the defaults for this ViewModel.
        Call InitialiseViewModel()
        'Define the MenuToobarOptions available for a TreeDocumentItemViewModel.
        Call DefineMenuToolBar()
    End Sub
    ''' <param name="ParentUpdateableViewModel">
    ''' The direct <see cref="UpdateableViewModel"/> whose update cycle this <see cref="Hire_SelectSchoolAssignedResourcesViewModel"/> should part of.
    ''' </param>
    ''' <param name="ParentViewModel">
    ''' A suitable <see cref="UpdateableViewModel"/> whose <see cref="BaseViewModel.ViewModelID"/> should be used to RaisePropertyChanged events to get messages that should be communicated to the end-user. This is useful when this <see cref="BaseViewModel"/> is a supporting model for other views so the messages appear inline.
    ''' </param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without a separate ParentViewModel, messages go to the updateable parent.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        'Initialise the defaults for this ViewModel.
        Call InitialiseViewModel()
        'Define the MenuToobarOptions available for a TreeDocumentItemViewModel.
        Call DefineMenuToolBar()
    End Sub
#End Region
#Region "Functions..."
    Public Overloads Function Add(ByVal Hire_SelectSchoolAssignedResourcesModel As Hire_SelectSchoolAssignedResourcesModel) As Hire_SelectSchoolAssignedResourcesViewModel
        Dim vm As New Hire_SelectSchoolAssignedResourcesViewModel(Me, True) 'Use base constructor so no initialisation on ItemModel is applied.
        vm.ItemModel = Hire_SelectSchoolAssignedResourcesModel
        Return vm
    End Function

    ''' <summary>
    ''' Does nothing; changes reach the list only through another GetItemsAsync call.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub
#End Region
#Region "Methods..."
    Public Async Function GetItemsAsync(ByVal SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of Hire_SelectSchoolAssignedResourcesModel))
        Dim ServerReply = Await New HireProxy(Me.UseMaster, False).SelectSchoolAssignedResourcesAsync(SchoolID)
        Await LoadListAsync(ServerReply)
        ' The reply is returned even on failure so the caller can check Success.
        Return ServerReply
    End Function
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Hire_SelectSchoolAssignedResourcesModel)) As Task
        If ServerReply.Success = True Then
            ' The existing items are cleared only when the reply succeeded, so a failed load
            ' leaves the previously shown list in place.
            Me.VmList.Clear()
            For Each im In ServerReply.ModelList
                Dim vm As New Hire_SelectSchoolAssignedResourcesViewModel(Me, True) 'Using base constructor to bypass initialisation.
                vm.ItemModel = im
                ' Each item finishes its data load before the next starts, and all finish
                ' before the list change is raised.
                Await vm.InitialiseDataloadAsync
            Next
            ' Raised once after the whole batch rather than once per item.
            Me.RaisePropertyChanged("vmList")
        End If
        ' This runs whether or not the load succeeded, so the displayed list is refreshed
        ' either way.
        Me.RefreshCollectionList()
    End Function
#End Region
End Class
