' Loads and edits one prospectus item: its subjects, its translations into other languages, drag
' and drop of subjects onto it, and the item record itself. Subjects load once per instance,
' guarded by SubjectsLoaded. Translation takes the item's own Title and DescriptionDetail as
' source text, writes each result into the matching language view model, and marks the item
' modified. A drop looks up the subject list and then adds a subject row through MoveListItem.
' GetItemAsync fetches the model by ID, then loads linked tables and runs the after-get step.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    Public Async Function GetProspectusItemSubjectAsync() As Task(Of ServerReplyContext)
        ' Later calls return an empty reply without going back to the server, so a second call
        ' does no work.
        If SubjectsLoaded Then Return New ServerReplyContext
        Dim subjectReply = Await ProspectusItemSubjectViewModelCollection.GetLookupByProspectusItemAsync(ProspectusItem, True)
        RaisePropertyChanged("ProspectusItemSubjectViewModelCollection")
        RaisePropertyChanged("ProspectusItemSubjectUnallocatedList")
        ' The flag is set only after the lookup returns and the change notifications are raised.
        SubjectsLoaded = True
        Return subjectReply
    End Function

    ''' <summary>
    ''' Syncs all language translations for the generated language data
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function SyncTranslationsAsync() As Task(Of ServerReplyContext)
        DoingTranslation = True
        Dim translator As New TranslatorProxy
        Using translator
            ' The progress unit is sized to the parent collection's supported languages and
            ' advances by one for each language view model handled in the loop.
            Using pris As New UnitOfScreenUpdate(Me, XperiosLanguage.GetLanguageString("GeneratingTranslations_Label", "Generating Translations"), ParentCollection.SupportedLanguages.Count, 100)
                ' The current configuration's language is skipped because that language holds the
                ' item's own Title and DescriptionDetail, which are the text being translated.
                For Each proLanguageViewModel In ProspectusItemLanguageViewModelCollection.VmList.Where(Function(x) x.Language <> XperiosViewModel.CurrentConfiguration.Language)
                    ' The code sent to the translator is the one in AdditionalLanguagesList that
                    ' matches this language view model.
                    Dim language As String = Me.AdditionalLanguagesList.Where(Function(x) x.Language_LanguageCode = proLanguageViewModel.Language_LanguageCode).FirstOrDefault.Language_LanguageCode
                    ' Only fields flagged as needing translation are sent. Calls are awaited one
                    ' at a time, and the first failed reply is returned at once, so any later
                    ' languages are not touched.
                    If proLanguageViewModel.DescriptionRequiresTranslation Then
                        Dim descriptionReply = Await translator.TranslateTextAsync(language, Me.DescriptionDetail)
                        If Not descriptionReply.Success Then Return descriptionReply.ToServerReplyContext
                        proLanguageViewModel.SetDescriptionDetail(descriptionReply.ReplyObject)
                    End If
                    If proLanguageViewModel.TitleRequiresTranslation Then
                        Dim titleReply = Await translator.TranslateTextAsync(language, Me.Title)
                        If Not titleReply.Success Then Return titleReply.ToServerReplyContext
                        proLanguageViewModel.SetTitle(titleReply.ReplyObject)
                    End If
                    pris.IncrementProgress(1)
                Next
            End Using
        End Using
        ' These steps run only after every language has succeeded. Modified is set so the new
        ' translations count as unsaved changes, and the notifications make bindings re-read the
        ' titles and descriptions.
        Me.SyncTranslationsRequired = False
        DoingTranslation = False
        Modified = True
        ToolbarCoordinator.RefreshToolbarOnce()
        RaisePropertyChanged("ProspectusItemLanguageViewModelCollection")
        RaisePropertyChanged("Title")
        RaisePropertyChanged("DescriptionDetail")
        ProspectusItemLanguageViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.CurrentRecordDeleted)
        Return New ServerReplyContext
    End Function

    Public Async Function DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
        ' The drop's source parent is cast to the subject view model, and its VmID is used for the
        ' lookup.
        Dim sourceList = TryCast(DropDetail.SourceParent, LKSubjectViewModel)
        'Get the lookup item first
        Dim virtualLookup = Await ProspectusItemSubjectViewModelCollection.GetLookupBySourceListChildAsync(ProspectusItem,
                                                                                     sourceList.VmID, True)
        MoveListItem(Me.ProspectusItemSubjectViewModelCollection, Me.ProspectusItemSubjectUnallocatedList, DropDetail)

    End Function
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
        ' A loaded model counts as loaded, so this call never reloads it. Otherwise it does a full
        ' load with the default mask of 0.
        If Not ItemModel Is Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The item's own ProspectusItem value is used as the ID to fetch.
        Return Await GetItemAsync(ProspectusItem, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'GetItem does not call   this level as it does not require the date in the ParentCOllection (we already know the ID
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty reply is returned and nothing is fetched.
        Dim getReply = Await UpdateRequiredAsync()
        If Not getReply Then
            Return New ServerReplyContext
        End If
        ' Lookups are loaded here only for an item that has no parent collection.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim proxy As New ProspectusItemProxy(UseMaster, False)
        Dim reply = Await proxy.GetProspectusItemModelAsync(ID, Me.IncludeDependantsMask)
        If Not reply.Success Then Return reply.ToServerReplyContext

        ' A successful call with no model becomes a failure whose message carries the ID. For
        ' example, an unknown ID gives "ProspectusItem with ID <id> not found".
        If reply.Model Is Nothing Then
            reply.ResultInformation = ""
            reply.Success = False
            reply.ErrorContext = New ErrorContext(String.Format("ProspectusItem with ID {0} not found", ID), "", "")
            Return reply.ToServerReplyContext
        End If
        ' The model is stored before linked tables and the after-get step run. Modified is cleared
        ' last, so changes made while loading are not reported as edits.
        ItemModel = reply.Model
        Dim linkedReply = Await LoadLinkedTablesAsync()
        Dim afterGetReply = Await AfterGetItemAsync()
        Modified = False
        Return reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Moves the dropped subject from the unallocated list (Source) into the item's subjects
    ''' (Target): a subject row for it is added to the item, and the unallocated list, which leaves
    ''' out the item's subjects, is read again. A subject that is not in the unallocated list moves
    ''' nowhere.
    ''' </summary>
    Private Sub MoveListItem(Target As ProspectusItemSubjectViewModelCollection, Source As List(Of LKSubjectViewModel), DropDetail As DropDetail)
        Dim LKSubject = TryCast(DropDetail.DropData, LKSubjectViewModel)
        ' The drop is ignored when its data is not a subject, or when that subject's ID is not in
        ' the source list.
        If LKSubject Is Nothing OrElse Source Is Nothing OrElse Not Source.Any(Function(x) x.ID = LKSubject.ID) Then Return
        ' The new subject row takes the dropped subject's ID. The notification then makes bindings
        ' re-read the unallocated list.
        AddProspectusItemSubject().Subject = LKSubject.ID
        RaisePropertyChanged("ProspectusItemSubjectUnallocatedList")
    End Sub

End Class
