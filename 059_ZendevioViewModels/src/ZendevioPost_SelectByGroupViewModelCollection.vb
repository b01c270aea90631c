' Loads a page of group posts from the post proxy and keeps one view model per returned model.
' GetItemsAsync fetches the reply, passes it to LoadListAsync, then returns it unchanged. A
' successful reply rebuilds the list, awaiting each item's data load in turn. The collection
' refresh runs after every load, successful or not.
#Region " Imports "

Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

#End Region

Public Class ZendevioPost_SelectByGroupViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioPost_SelectByGroupViewModel)

#Region " Constructors "

    Public Sub New()

    End Sub

#End Region

    ''' <summary>
    ''' With only a container parent, the updateable and view model parents are cleared and the
    ''' collection is marked as not a dependency before initialisation.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

    End Sub   '   New

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent view model is passed, the updateable parent also serves as the
        ' parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()

    End Sub   '   New


#Region " Methods "

    Public Function Add(ByVal ZendevioPost_SelectByGroupModel As ZendevioPost_SelectByGroupModel) As ZendevioPost_SelectByGroupViewModel

        Return New ZendevioPost_SelectByGroupViewModel(Me, True) With {.ItemModel = ZendevioPost_SelectByGroupModel}

    End Function   '   Add


    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

    End Sub   '   RefreshModifiedItem


    ''' <summary>
    ''' The reply is returned whether or not Success is set, so callers must check it; a failed
    ''' reply leaves the current list as it was.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal Offset As Integer, ByVal Take As Integer, ByVal ZendevioGroup As Guid, ByVal ZendevioID As Guid, ByVal PostsMadeBeforeDateTime As Date, ByVal PostsMadeSinceDateTime As Date) As Task(Of ServerModelListReplyContext(Of ZendevioPost_SelectByGroupModel))

        Dim ServerReply As ServerModelListReplyContext(Of ZendevioPost_SelectByGroupModel)

        ServerReply = Await New ZendevioPostProxy(UseMaster).SelectByGroupAsync(Offset, Take, ZendevioGroup, ZendevioID, PostsMadeBeforeDateTime, PostsMadeSinceDateTime)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function   '   GetItemsAsync


    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioPost_SelectByGroupModel)) As Task

        If ServerReply.Success = True Then

            ' Clearing first means a successful reply replaces the loaded items instead of
            ' appending to them.
            Me.VmList.Clear()

            For Each Model In ServerReply.ModelList

                Await New ZendevioPost_SelectByGroupViewModel(Me, True) With {.ItemModel = Model}.InitialiseDataloadAsync

            Next

            Me.RaisePropertyChanged("vmList")

        End If

        ' Runs even after a failed reply, with SetNullIfMissing as the current-record rule.
        Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SetNullIfMissing)

    End Function   '   LoadList


#End Region   '   Methods

End Class     '   ZendevioPost_SelectByGroupViewModelCollection
