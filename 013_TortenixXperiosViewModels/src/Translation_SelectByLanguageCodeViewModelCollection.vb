' Holds the view models for translations that a server query selects by language code.
' GetItemsAsync calls the translation proxy and passes the reply to LoadListAsync, which rebuilds
' the list only when the reply succeeded. It then returns the reply so callers can check its
' outcome. Every constructor except the parameterless one sets the parent links before
' InitialiseViewModel and DefineMenuToolBar run.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class Translation_SelectByLanguageCodeViewModelCollection
	Inherits ListBaseViewModelCollection(Of Translation_SelectByLanguageCodeViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New

    End Sub

    ''' <summary>
    ''' Used under a container only: there is no updateable parent and the collection is not marked
    ''' as a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel
        DefineMenuToolBar
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel as IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, ParentViewModel falls back to the updateable parent.
        If ParentViewModel Is Nothing Then ParentViewModel = ParentUpdateableViewModel
        Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel
        DefineMenuToolBar
    End Sub

#End Region

    Public Function Add(Translation_SelectByLanguageCodeModel As Translation_SelectByLanguageCodeModel) As Translation_SelectByLanguageCodeViewModel
        ' The new view model gets this collection as its parent, and the model is attached before
        ' the view model is returned.
        Dim vm As Translation_SelectByLanguageCodeViewModel = New Translation_SelectByLanguageCodeViewModel(Me, True)
        vm.ItemModel = Translation_SelectByLanguageCodeModel
        Return vm
    End Function

'Return a data proxy list, using a new ServerReplyContext
    Public Async Function GetItemsAsync(LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Translation_SelectByLanguageCodeModel))
        Dim ServerReplyList As ServerModelListReplyContext(Of Translation_SelectByLanguageCodeModel) = Await (New TranslationProxy(UseMaster, False)).SelectByLanguageCodeAsync(LanguageCode)
        Await LoadListAsync(ServerReplyList)
        Return ServerReplyList
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Translation_SelectByLanguageCodeModel)) As Task
        ' On failure the existing list is left as it is, but the refresh below still runs.
        If ServerReply.Success Then
            VmList.Clear
            For Each vm As Translation_SelectByLanguageCodeModel In ServerReply.ModelList
                ' Rows are initialised one at a time, each await finishing before the next, in the
                ' server reply's order.
                Await (New Translation_SelectByLanguageCodeViewModel(Me, True) With {.ItemModel = vm}).InitialiseDataloadAsync
            Next
            RaisePropertyChanged("vmList")
        End If
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class
