Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' List of availability rows for one group and academic year. Each row is a
''' Group_SelectAvailabilityViewModel held in VmList.
''' </summary>
Public Class Group_SelectAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Group_SelectAvailabilityViewModel)

#Region "Constructor"
    ''' <summary>
    ''' This form does not call InitialiseViewModel or DefineMenuToolBar and leaves every parent
    ''' unset. The design-mode instance uses it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        'NB No attached notification is set
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both
    ''' refer to the same view model.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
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

#Region "Zendevio DataMember Code"

    'Note that this function reference vmList.ItemModelList to create the Group_SelectAvailabilitys collection view model
    'vmList.Add and initialise viewmodel will expect a Group_SelectAvailabilitys ViewModel for all updates, adds, deletes and refresh


    Public Function Add(Group_SelectAvailabilityModel As Group_SelectAvailabilityModel) As Group_SelectAvailabilityViewModel
        'NB The Add function creates a new Group_SelectAvailabilityViewModel derived from IsertBase ViewModel.
        'it automatically overrides the IsDirty flag to clean state.  This ensures that the Group_SelectAvailabilityModel is written 
        'to the client cache when passed to replicate buffer / context processing and/or added to the parent VMCollection
        'It subsequently is persisted to server without any changes to the IsDirty flag.
        Return New Group_SelectAvailabilityViewModel(Me, True) With {.ItemModel = Group_SelectAvailabilityModel}

    End Function

    ''' <summary>
    ''' The reply is returned whether or not it succeeded, so callers must check Success
    ''' themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(GroupID As System.Guid, AcademicYear As System.Guid) As Task(Of ServerModelListReplyContext(Of Group_SelectAvailabilityModel))
        Dim Reply = Await New GroupProxy(Me.UseMaster, False).SelectAvailabilityAsync(GroupID, AcademicYear)
        Await LoadListAsync(Reply)
        Return Reply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Group_SelectAvailabilityModel)) As Task
        ' On a failed reply the current rows are kept, not cleared.
        If ServerReply.Success = True Then
            Me.VmList.Clear()
            'reply has succeeded - now load a collection of attached viewmodels
            For Each NewItemModel In ServerReply.ModelList
                ' Attach = True makes the row add itself to VmList in its constructor, so
                ' there is no separate Add here. Rows load one after another.
                Await New Group_SelectAvailabilityViewModel(Me, True) With {.ItemModel = NewItemModel}.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        ' This runs on a failed reply as well.
        Me.RefreshCollectionList()
    End Function

#End Region

End Class
