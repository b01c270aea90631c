' Holds the list of unconfirmed-translation row view models and fills it from the server.
' GetItemsAsync asks TranslationProxy for the rows of a language code and hands the reply to
' LoadListAsync, which rebuilds VmList from a successful reply and then selects the first record.
' Each constructor records the parent view models and then runs InitialiseViewModel before
' DefineMenuToolBar.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models


Public Class Translation_SelectUnconfirmedViewModelCollection
    Inherits ListBaseViewModelCollection(Of Translation_SelectUnconfirmedViewModel)

    Public Sub New()

        'Never use this
        MyBase.New()

    End Sub
    Public Sub New(ParentContainerViewModel As IContainerViewModel)

        MyBase.New()

        ' The container-only constructor leaves both updateable parents unset and marks the
        ' collection as not a dependency view model.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing

        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When ParentViewModel is omitted, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Function Add(Translation_SelectUnconfirmedModel As Translation_SelectUnconfirmedModel) As Translation_SelectUnconfirmedViewModel

        ' The item constructor with Attach True already adds the new view model to VmList, so the
        ' returned item is in the list.
        Return New Translation_SelectUnconfirmedViewModel(Me, True) With {.ItemModel = Translation_SelectUnconfirmedModel}

    End Function

    Public Async Function GetItemsAsync(LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Translation_SelectUnconfirmedModel))

        ' UseMaster is passed through to the proxy, and the raw reply is returned so the caller
        ' can check Success.
        Dim ServerReply = Await New TranslationProxy(UseMaster, False).SelectUnconfirmedAsync(LanguageCode)
        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Translation_SelectUnconfirmedModel)) As Task

        ' On an unsuccessful reply VmList keeps its previous items, but RefreshCollectionList
        ' still runs.
        If ServerReply.Success = True Then

            Me.VmList.Clear()

            For Each Translation_SelectUnconfirmedModel In ServerReply.ModelList
                ' Each new view model adds itself to VmList in its constructor. The loads are
                ' awaited one at a time, so rows keep the order of the reply.
                Await New Translation_SelectUnconfirmedViewModel(Me, True) With {.ItemModel = Translation_SelectUnconfirmedModel}.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")

        End If

        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class
