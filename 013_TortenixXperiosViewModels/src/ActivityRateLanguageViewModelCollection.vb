' Keeps a list of ActivityRateLanguageViewModel items and moves them to and from the server
' through ActivityRateLanguageProxy, in two shapes. Lookup loaders wrap lightweight lookup rows,
' while record loaders wrap full models, each in a new view model whose parent is this collection.
' IsDependancyViewModel, set at construction, decides where the language lookup lists live. When
' it is True they are read from ParentViewModel by property name. When it is False the record
' loaders call LoadLookupsAsync to fill LanguageLK. UpdateListAsync saves all pending edits in one
' batched call and runs user hooks before and after it. It then accepts the changes and drops
' deleted rows from VmList.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class ActivityRateLanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityRateLanguageViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False, the language
    ''' lookups come from ParentViewModel and LoadLookupsAsync fetches nothing.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        '  ===================================================================================


        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False

        InitialiseViewModel()

    End Sub


    Public ReadOnly Property ActivityRate_ColLabel As String
        '  ================================================================

        Get

            Dim LabelDsc As String = ""

            ' A label the user has set for the column takes priority. Only when UserGetLabelDsc
            ' returns False is the localised string used, with the English text passed as the
            ' fallback to GetLanguageString.
            If Not UserGetLabelDsc("ActivityRate", LabelDsc) Then

                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")


            End If

            Return LabelDsc

        End Get
    End Property


    Public ReadOnly Property ActivityRateDsc_ColLabel As String
        '  ========================================================

        Get

            Dim LabelDsc As String = ""

            If Not UserGetLabelDsc("ActivityRateDsc", LabelDsc) Then

                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")


            End If

            Return LabelDsc

        End Get
    End Property


    Public ReadOnly Property ActivityRateLanguage_ColLabel As String
        '  =============================================================

        Get

            Dim LabelDsc As String = ""

            If Not UserGetLabelDsc("ActivityRateLanguage", LabelDsc) Then

                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRateLanguage", "Activity Rate Language")


            End If

            Return LabelDsc

        End Get
    End Property


    Public ReadOnly Property Language_ColLabel As String
        '  ================================================

        Get

            Dim LabelDsc As String = ""

            If Not UserGetLabelDsc("Language", LabelDsc) Then

                LabelDsc = XperiosLanguage.GetLanguageString("Language", "Language")


            End If

            Return LabelDsc

        End Get
    End Property


    Public Sub IncrementUpdateStages()
        '  ================================

        If RootViewModel IsNot Nothing Then
            ' Only items that have a model which is added, modified or deleted count. The root's
            ' stage count rises by one for the whole collection, not once per item, so three
            ' edited rows still add 1.
            If (From ActivityRateLanguageViewModel In VmList Where ActivityRateLanguageViewModel.ItemModelBase IsNot Nothing AndAlso ActivityRateLanguageViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1R
            End If
        End If

    End Sub


    Private m_LanguageLK As List(Of LKLanguageViewModel)

    Public Property LanguageLK As List(Of LKLanguageViewModel)
        '  ===================================================

        Get
            ' In dependency mode the parent owns the list and returns it by property name, so a
            ' value stored through the setter is not what the getter returns. Only standalone
            ' collections read m_LanguageLK, which LoadLookupsAsync fills.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("LanguageLK")
            Else
                Return m_LanguageLK
            End If
        End Get
        Set(Value As List(Of LKLanguageViewModel))

            m_LanguageLK = Value

        End Set
    End Property


    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLanguageViewModel))("AvailableLanguageLK")
            Else
                ' In standalone mode the loaded language list is passed through FilterLookup keyed
                ' on the Language column. In dependency mode the parent supplies its own list.
                Return FilterLookup(Of LKLanguageViewModel)("Language", LanguageLK)
            End If
        End Get
    End Property


    Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        '  ======================================================================================================================================================

        If ClearList Then
            VmList.Clear()
        End If

        Using dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

            Dim ServerReply = Await dpActivityRateLanguage.ActivityRateLanguageLookupAsync(Predicate)

            If ServerReply.Success Then

                For Each model In ServerReply.ModelList

                    ' Each lookup row is wrapped in an LK view model and given to a new item view
                    ' model with no full model. Each InitialiseDataloadAsync is awaited in turn,
                    ' so rows are processed in reply order.
                    Await New ActivityRateLanguageViewModel(Me, True, Nothing, New LKActivityRateLanguageViewModel With {
                    .LKActivityRateLanguageModel = model}, False).InitialiseDataloadAsync

                Next

            Else
                Return ServerReply.ToServerReplyContext

            End If

        End Using

        ' Only this lookup loader refreshes the collection with a bookmark on success. The
        ' by-ActivityRate and by-Language variants return without this refresh.
        RefreshCollectionList(SetCurrentRecordEnum.Bookmark)

        Return New ServerReplyContext

    End Function


    Public Overloads Async Function GetLookupByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        '  ==============================================================================================================================================

        If ClearList Then
            VmList.Clear()
        End If

        Using dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

            Dim ServerReply = Await dpActivityRateLanguage.ActivityRateLanguageLookupByActivityRateAsync(ActivityRate)

            If ServerReply.Success Then

                For Each model In ServerReply.ModelList

                    ' When appending (ClearList False), a row whose ActivityRateLanguage key is
                    ' already in VmList is skipped, so a row returned by two successive calls is
                    ' added once. After a clear, the OrElse short-circuits the check.
                    If ClearList OrElse (From activityratelanguage In VmList Where activityratelanguage.ActivityRateLanguage = model.ActivityRateLanguage).Any = False Then

                        Await New ActivityRateLanguageViewModel(Me, True, Nothing, New LKActivityRateLanguageViewModel With {
                        .LKActivityRateLanguageModel = model}, False).InitialiseDataloadAsync
                    End If

                Next

            Else
                Return ServerReply.ToServerReplyContext

            End If

        End Using

        Return New ServerReplyContext

    End Function


    Public Overloads Async Function GetLookupByLanguageAsync(Language As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        '  ================================================================================================================================

        If ClearList Then
            VmList.Clear()
        End If

        Using dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

            Dim ServerReply = Await dpActivityRateLanguage.ActivityRateLanguageLookupByLanguageAsync(Language)

            If ServerReply.Success Then

                For Each model In ServerReply.ModelList

                    ' Uses the same de-duplication on the ActivityRateLanguage key as the
                    ' ActivityRate variant.
                    If ClearList OrElse (From activityratelanguage In VmList Where activityratelanguage.ActivityRateLanguage = model.ActivityRateLanguage).Any = False Then

                        Await New ActivityRateLanguageViewModel(Me, True, Nothing, New LKActivityRateLanguageViewModel With {
                        .LKActivityRateLanguageModel = model}, False).InitialiseDataloadAsync
                    End If

                Next

            Else
                Return ServerReply.ToServerReplyContext

            End If

        End Using

        Return New ServerReplyContext

    End Function


    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        '  ======================================================================================

        Dim SingleServerReply = Await New ActivityRateLanguageProxy(UseMaster, False).GetActivityRateLanguageModelAsync(ID)


        ' The list is cleared only when a model actually came back, so a failed or empty reply
        ' leaves the current items in place.
        If SingleServerReply.Success AndAlso SingleServerReply.Model IsNot Nothing Then

            VmList.Clear()

            Await New ActivityRateLanguageViewModel(Me, True, SingleServerReply.Model, Nothing, False).InitialiseDataloadAsync

            ' Standalone collections load their own language lookups here. A dependency collection
            ' relies on its parent's.
            If Not IsDependancyViewModel Then

                LookupsLoaded = Await LoadLookupsAsync()

            End If

            ' Both the raw and the filtered list are announced, so views bound to either are
            ' notified.
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))

        End If

        Return SingleServerReply

    End Function


    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        '  ===================================================================================================

        Using dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

            Dim ServerReplyList = Await dpActivityRateLanguage.GetActivityRateLanguageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' An offset of zero clears the list first. Offset 0 with Take 50 therefore replaces
            ' the list, and a following call with Offset 50 appends the next page.
            Await LoadListAsync(ServerReplyList, (Offset = 0))

            Return ServerReplyList.ToServerReplyContext

        End Using


    End Function


    ''' <summary>
    ''' Unlike the lookup loaders, ClearList defaults to False here, so repeated calls append with
    ''' no de-duplication. The full model-list reply is returned rather than a plain context.
    ''' </summary>
    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguageModel))
        '  =========================================================================================================================================================

        Dim ServerReplyList = Await New ActivityRateLanguageProxy(UseMaster, False).GetActivityRateLanguageModelListByActivityRateAsync(ActivityRate)

        Await LoadListAsync(ServerReplyList, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReplyList

    End Function


    Public Async Function GetItemsByLanguageAsync(Language As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateLanguageModel))
        '  ==========================================================================================================================================================

        Dim ServerReplyList = Await New ActivityRateLanguageProxy(UseMaster, False).GetActivityRateLanguageModelListByLanguageAsync(Language)

        Await LoadListAsync(ServerReplyList, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReplyList

    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityRateLanguageModel), Optional ClearList As Boolean = True) As Task
        '  ==========================================================================================================================================

        If ServerReply.Success Then

            ' The clear sits inside the success branch, so a failed reply leaves VmList untouched
            ' and raises no notifications.
            If ClearList Then
                VmList.Clear()
            End If

            For Each model In ServerReply.ModelList
                Await New ActivityRateLanguageViewModel(Me, True, model, Nothing, False).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))

        End If

    End Function


    Public Async Function LoadDependantListAsync(ItemList As List(Of ActivityRateLanguageModel)) As Task
        '  =================================================================================================
        Dim ActivityRateLanguageViewModel As ActivityRateLanguageViewModel

        For Each model In ItemList

            ' Rows are matched on ActivityRateLanguage. A matching view model gets the new model
            ' in place and keeps its identity, while an unmatched row becomes a new view model.
            ActivityRateLanguageViewModel = (From Cust In VmList Where Cust.ActivityRateLanguage = model.ActivityRateLanguage).FirstOrDefault

            If ActivityRateLanguageViewModel Is Nothing Then
                ActivityRateLanguageViewModel = New ActivityRateLanguageViewModel(Me, True, model, Nothing, False)
            Else
                ActivityRateLanguageViewModel.ItemModel = model
            End If

            ' Both calls run for every row, matched or new, one row at a time. No property-change
            ' notification is raised by this method.
            Await ActivityRateLanguageViewModel.InitialiseDataloadAsync()
            Await ActivityRateLanguageViewModel.GetLinkedTablesAsync()

        Next

    End Function


    ''' <summary>
    ''' Saves in fixed stages and returns at the first failed reply. The stages run in this order:
    ''' the process hook on every item, the pre-update hook on items needing update, and one batched
    ''' update. Then come a lookup refresh for added or modified rows, the sync lists, and the
    ''' post-update hooks. Last are the after-process hook on every item and change acceptance.
    ''' ObjectStateAction decides, through IsUpdateRequired, which items need updating.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        '  ========================================================================================================================================

        Dim LocalServerReply As ServerLKModelReplyContext(Of LKActivityRateLanguageModel) = Nothing


        Dim ServerReply As New ServerReplyContext

        Dim dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

        Dim ActivityRateLanguageModelList = New List(Of ActivityRateLanguageModel)

        Dim RemoveActivityRateLanguageList = New List(Of Guid)

        For Each viewmodel In VmList

            ' This hook runs for every item, changed or not, so any one item can stop the whole
            ' save before anything is sent.
            ServerReply = Await viewmodel.BeforeUpdateProcessUserCodeAsync

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        Next

        For Each viewmodel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

            ServerReply = Await viewmodel.BeforeUpdateUserCodeAsync

            If Not ServerReply.Success Then
                Return ServerReply
            End If

        Next

        ' Only the models are sent, in a single call. If none need updating, the server is not
        ' called, and the sync, after-update and progress steps are skipped.
        Dim UpdateModelList = (From ActivityRateLanguageViewModel In VmList Where ActivityRateLanguageViewModel.ItemModelBase IsNot Nothing AndAlso ActivityRateLanguageViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ActivityRateLanguageViewModel.ItemModel).ToList

        If UpdateModelList.Count > 0 Then

            ServerReply = Await dpActivityRateLanguage.UpdateActivityRateLanguageModelListAsync(UpdateModelList)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

            If ServerReply.Success Then

                ' After the batch save, the lookup row of each added or modified item is re-read
                ' and replaces the model in its LK view model. A failed or empty lookup reply
                ' keeps the old model and does not stop the save.
                For Each item In (From ActivityRateLanguageViewModel In VmList Where ActivityRateLanguageViewModel.ItemModelBase IsNot Nothing AndAlso ActivityRateLanguageViewModel.ItemModelBase.WasAddedOrModified())
                    LocalServerReply = Await dpActivityRateLanguage.ActivityRateLanguageLookupItemAsync(item.ActivityRateLanguage)

                    If LocalServerReply.Success Then

                        If item.LKActivityRateLanguageViewModel IsNot Nothing AndAlso LocalServerReply.Model IsNot Nothing Then

                            item.LKActivityRateLanguageViewModel.LKActivityRateLanguageModel = LocalServerReply.Model

                        End If

                    End If

                Next

            Else
                Return ServerReply

            End If

            For Each item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                ' Sync lists are built only for items whose LK view model reports
                ' ModifyProperties. Added or modified rows are copied into fresh models holding
                ' just these four fields, and deleted rows contribute only their key.
                If item.LKActivityRateLanguageViewModel IsNot Nothing AndAlso item.LKActivityRateLanguageViewModel.ModifyProperties Then

                    If item.ItemModel.IsAddedOrModified() Then

                        Dim Lkupdated = New ActivityRateLanguageModel With {
                                    .ActivityRateLanguage = item.ActivityRateLanguage,
                                    .ActivityRate = item.ActivityRate,
                                    .Language = item.Language,
                                    .ActivityRateDsc = item.ActivityRateDsc}

                        ActivityRateLanguageModelList.Add(Lkupdated)

                    ElseIf item.ItemModelBase.IsDeleted() Then

                        RemoveActivityRateLanguageList.Add(item.ActivityRateLanguage)

                    End If

                End If

            Next

            ' Updates are sent before deletions, and each list is sent only when it is not empty.
            If ActivityRateLanguageModelList.Count > 0 Then
                ServerReply = Await dpActivityRateLanguage.UpdateActivityRateLanguageListToSyncAsync(True, ActivityRateLanguageModelList)

                If Not ServerReply.Success Then
                    Return ServerReply
                End If

            End If

            If RemoveActivityRateLanguageList.Count > 0 Then
                ServerReply = Await dpActivityRateLanguage.DeleteActivityRateLanguageListToSyncAsync(True, RemoveActivityRateLanguageList)

                If Not ServerReply.Success Then
                    Return ServerReply
                End If

            End If

            For Each viewmodel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                ServerReply = Await viewmodel.AfterUpdateUserCodeAsync

                If Not ServerReply.Success Then
                    Return ServerReply
                End If

            Next

            If RootViewModel IsNot Nothing Then
                ' Progress advances by one per collection save, and only when the batch update
                ' ran.
                RootViewModel.UpdateProgress += 1R
            End If

        End If

        ' This pass covers every item again. If a hook fails, that item's Modified flag is cleared
        ' and the method returns before any changes are accepted below.
        For Each viewmodel In VmList

            ServerReply = Await viewmodel.AfterUpdateProcessUserCodeAsync

            If Not ServerReply.Success Then
                viewmodel.Modified = False
                Return ServerReply
            End If

        Next


        ' ToList takes a snapshot first, because removing view models from VmList while
        ' enumerating it directly would break the loop. Items are selected by IsUpdateRequired
        ' before AcceptAllChanges runs on them, and those whose state then reads Deleted are
        ' removed.
        For Each ItemViewModel In (From p In VmList Where p.ItemModelBase IsNot Nothing AndAlso p.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            ItemViewModel.ItemModel.AcceptAllChanges()

            If ItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(ItemViewModel)
            End If

        Next


        ' This is the last reply assigned. When nothing needed updating it is the final
        ' after-process hook result, and with an empty VmList it is the context created at the
        ' start.
        Return ServerReply

    End Function


#Region "Lookup Management"

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        '  =====================================================================

        If Not LookupsLoaded Then

            Dim LookupSucceeded As Boolean = True

            ' Dependency collections fetch nothing and are marked as loaded straight away, since
            ' their lookups come from the parent.
            If Not IsDependancyViewModel Then

                Dim ServerReply As ServerLKModelListReplyContext(Of LKLanguageModel) = Nothing

                ServerReply = Await New LanguageProxy(UseMaster, False).LanguageLookupAsync("")

                Dim LKLanguageViewModels = New List(Of LKLanguageViewModel)

                If ServerReply.Success Then

                    For Each model In ServerReply.ModelList

                        LKLanguageViewModels.Add(New LKLanguageViewModel With {
                                                        .LKLanguageModel = model})

                    Next

                    LanguageLK = LKLanguageViewModels

                Else

                    ' Both branches assign a list, so after a standalone load attempt LanguageLK
                    ' is never left Nothing. A failure yields an empty list.
                    LanguageLK = New List(Of LKLanguageViewModel)
                    LookupSucceeded = False

                End If

                RaisePropertyChanged(NameOf(AvailableLanguageLK))
                ' This notification is raised by string name, so renaming that property would not
                ' be caught the way NameOf catches it.
                RaisePropertyChanged("Language_DisplayName")

            End If

            LookupsLoaded = LookupSucceeded

        End If

        Return LookupsLoaded

    End Function


    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ActivityRateLanguageViewModel) As Task(Of Boolean)
        '  ===========================================================================================================================================================

        ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)

    End Function


    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ActivityRateLanguageViewModel))
        '  ====================================================================================================================

        Dim ServerReply As New ServerObjectReplyContext(Of ActivityRateLanguageViewModel)

        Using dpActivityRateLanguage = New ActivityRateLanguageProxy(UseMaster, False)

            Dim LocalServerReply = Await dpActivityRateLanguage.ActivityRateLanguageLookupItemAsync(ID)

            If LocalServerReply.Success Then

                ' As in the lookup loaders, the item is built from the lookup model only. After
                ' initialisation it also becomes the current list item.
                Dim model = New ActivityRateLanguageViewModel(Me, True, Nothing, New LKActivityRateLanguageViewModel With {.LKActivityRateLanguageModel = LocalServerReply.Model}, False)

                Await model.InitialiseDataloadAsync

                ServerReply.ReplyObject = model

                Await SetCurrentListItemAsync(model)

            Else

                ' On failure the server's error context is copied into the reply, and ReplyObject
                ' stays unset.
                ServerReply.SetError(LocalServerReply.ErrorContext, "")

            End If

        End Using

        Return ServerReply

    End Function

#End Region

End Class
