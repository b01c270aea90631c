#Region " --- CODE INFORMATION --- "
#End Region

#Region " --- IMPORT LIBRARIES ---  "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

#Region " - CLASS DEFINITION "

''' <summary>
''' Holds the pupil detail view models for one pupil and diary entry, filled from the server.
''' </summary>
Public Class Diary_SelectPupilDetailViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectPupilDetailViewModel)

#Region " -- CONSTRUCTORS -- "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>   
    ''' <param name="ParentContainerViewModel">The container view model that generated this collection.</param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ' This collection has no parent view model; only the container is set.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False

        ' Assigned before InitialiseViewModel and DefineMenuToolBar run, so both run with the
        ' container already set.
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">The view model that generated this child.</param>
    ''' <param name="ParentContainerViewModel">The container view model that generated this collection.</param>
    ''' <param name="ParentViewModel">The view model owner of this child.</param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        ' Unlike the container-only constructor, this one leaves IsDependancyViewModel unchanged.
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no owner is given, the updateable parent also serves as the owner.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = Me.ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Create and return a new child collection entry
    ''' </summary>
    ''' <param name="Diary_SelectPupilDetailModel">The Diary_SelectPupilDetailModel for the new view model collection member</param>
    Public Function Add(ByVal Diary_SelectPupilDetailModel As Diary_SelectPupilDetailModel) As Diary_SelectPupilDetailViewModel
        ' The new view model is returned to the caller; this function does not add it to VmList
        ' itself.
        Return New Diary_SelectPupilDetailViewModel(Me, True) With {.ItemModel = Diary_SelectPupilDetailModel}
    End Function

    ''' <summary>
    ''' Read a list of Diary_SelectPupilDetailModel objects from the database, and load this view model collection with them.
    ''' </summary> 
    Public Async Function GetItemsAsync(PupilID As System.Guid, DiaryID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectPupilDetailModel))

        ' Attempt to read a collection of models
        Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilDetailModel) = Await New DiaryProxy(Me.UseMaster, False).SelectPupilDetailAsync(PupilID, DiaryID)

        ' Load the view model list with the returned models
        Await LoadListAsync(ServerReply)

        ' The reply is returned whether or not it succeeded, so the caller can check Success. On
        ' failure the existing list is kept rather than cleared, but it is still refreshed.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Load the specified view model list with the specified collection of models
    ''' </summary>
    ''' <param name="ServerReply">The collection of models to load the view model collection with</param>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectPupilDetailModel)) As Task

        ' If loaded...
        If ServerReply.Success = True Then

            ' Clear the existing view model list
            VmList.Clear()

            ' Process each model in the collection...
            For Each ItemModel As Diary_SelectPupilDetailModel In ServerReply.ModelList

                ' Create and initialise the view model
                Await (New Diary_SelectPupilDetailViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()

            Next

            ' Flag the collection list has been updated
            RaisePropertyChanged(NameOf(vmList))

        End If

        ' Refresh the collection list
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current_Loaded)

    End Function

#End Region

End Class

#End Region
