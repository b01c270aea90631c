' Fetches translation-language rows matching a language code and a translation description from
' the back-end proxy and holds them as item view models in a grid collection. GetItemsAsync passes
' both strings to the proxy and feeds the reply to LoadListAsync, which replaces VmList only when
' the reply succeeds. Each item adds itself to VmList from its own constructor. The constructors
' fix the parent links that items read back.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class TranslationLanguage_SelectByTranslationDscViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of TranslationLanguage_SelectByTranslationDscViewModel)

#Region "Constructors"
    'Design Mode
    Public Sub New()

    End Sub
    'Root List
    Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
        MyBase.New()
        ' A root list has no updateable or view model parent and is not a dependency.
        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    'Dependancy
    'Used to load collection from relationship
    Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                   ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                   Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            ' Without an explicit parent view model, the updateable parent is used for both links.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region

#Region "Methods"
    Public Function Add(ByVal TranslationLanguage_SelectByTranslationDscModel As Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel) As TranslationLanguage_SelectByTranslationDscViewModel
        ' Construction with Attach True already places the item in VmList; no data load is run
        ' here.
        Dim NewVM As New TranslationLanguage_SelectByTranslationDscViewModel(Me, True) With {.ItemModel = TranslationLanguage_SelectByTranslationDscModel}
        Return NewVM
    End Function
    ''' <summary>
    ''' Get all collection requested from the back end proxy
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal LanguageCode As String,
        ByVal TranslationLanguageDsc As String) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel))
        ' Both search strings go to the proxy unchanged, and the reply is handed back whatever its
        ' Success value.
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel) = Await New Tortenix.Xperios.DataProxy.TranslationLanguageProxy(Me.UseMaster, False).SelectByTranslationDscAsync(LanguageCode, TranslationLanguageDsc)
        'Load list
        Await LoadListAsync(ServerReply)
        'Return reply
        Return ServerReply
    End Function
    'Load the collection of entities
    Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel)) As Task

        ' A failed reply leaves the current items in place. A successful one with two models
        ' clears the list and yields two items in reply order, each fully data-loaded before the
        ' next. The refresh after the If runs either way and makes the first record current, even
        ' after a failed fetch.
        If ServerReply.Success = True Then
            VmList.Clear()

            For Each ItemModel In ServerReply.ModelList
                Dim NewVM As New TranslationLanguage_SelectByTranslationDscViewModel(Me, True) With {.ItemModel = ItemModel}
                Await NewVM.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")

        End If
        'Refresh the collection list
        RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region

End Class
