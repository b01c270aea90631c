' Holds a list of GroupEvidenceViewModel items and fills it from GroupEvidenceProxy in several
' ways: single lookup, filtered lookup list, lookups or full models by group member, paged full
' models, or a caller-supplied model list. Each loader builds item view models with this
' collection as their parent and awaits InitialiseDataloadAsync on them, without adding them to
' VmList itself. UpdateListAsync saves pending changes in a fixed order: user hooks, one batch
' update, lookup refresh, sync of adds and deletes, more hooks, then accepting changes and
' dropping deleted items. Column labels prefer a user-defined text and fall back to a language
' string.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Public Class GroupEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupEvidenceViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, and while it is True GetItemAsync and
    ''' GetItemsByGroupMemberIDAsync skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Labels"

    ''' <summary>
    ''' Each label first asks UserGetLabelDsc for a user text keyed by the field name and uses the
    ''' language string with an English default only when that call returns False.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("DateEvidenceProvided", res) = False Then
                res = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property FileExtension_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("FileExtension", res) = False Then
                res = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property GroupEvidence_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("GroupEvidence", res) = False Then
                res = XperiosLanguage.GetLanguageString("GroupEvidence", "Group Evidence")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property GroupEvidenceDsc_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("GroupEvidenceDsc", res) = False Then
                ' The fallback text is the same "Group Evidence" default used by
                ' GroupEvidence_ColLabel, so the two columns look alike unless a user or language
                ' text differs.
                res = XperiosLanguage.GetLanguageString("GroupEvidenceDsc", "Group Evidence")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("GroupMemberID", res) = False Then
                res = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property LinkURL_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("LinkURL", res) = False Then
                res = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return res

        End Get
    End Property

    Public ReadOnly Property MediaType_ColLabel As String
        Get
            Dim res = ""
            If UserGetLabelDsc("MediaType", res) = False Then
                res = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return res

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Adds one to the root's UpdateStages when at least one item has pending changes, however many
    ''' there are, so three modified items still count as a single stage; with no root it does
    ''' nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If RootViewModel IsNot Nothing Then

            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then

                RootViewModel.UpdateStages += 1

            End If

        End If

    End Sub

#Region "Get Commands"


    ''' <summary>
    ''' The lookup model is wrapped in an LKGroupEvidenceViewModel and no full model is passed; on a
    ''' failed lookup the error is returned and the list and current item are left unchanged.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of GroupEvidenceViewModel))

        Dim ReplyContext As New ServerObjectReplyContext(Of GroupEvidenceViewModel)


        Using dproxy As New GroupEvidenceProxy(UseMaster, False)

            Dim dbReply = Await dproxy.GroupEvidenceLookupItemAsync(ID)

            If dbReply.Success = False Then
                ReplyContext.SetError(dbReply.ErrorContext, "")
                Return ReplyContext
            End If

            Dim vm As New GroupEvidenceViewModel(Me, True, Nothing, New LKGroupEvidenceViewModel With {.LKGroupEvidenceModel = dbReply.Model}, False)


            Await vm.InitialiseDataloadAsync()

            ReplyContext.ReplyObject = vm

            ' The new item becomes the current list item only after its data load has finished.
            Await SetCurrentListItemAsync(vm)

        End Using

        Return ReplyContext

    End Function


    ''' <summary>
    ''' The list is cleared before the server call, so with ClearList True a failed lookup still
    ''' leaves the list empty.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)


        If ClearList = True Then
            VmList.Clear()
        End If


        Using dproxy As New GroupEvidenceProxy(UseMaster, False)

            Dim dbReply = Await dproxy.GroupEvidenceLookupAsync(Predicate)

            If dbReply.Success = False Then
                Return dbReply.ToServerReplyContext
            End If

            For Each group In dbReply.ModelList

                Await (New GroupEvidenceViewModel(Me, True, Nothing, New LKGroupEvidenceViewModel With {.LKGroupEvidenceModel = group}, False)).InitialiseDataloadAsync()

            Next

        End Using

        ' Unlike GetLookupByGroupMemberIDAsync, this refreshes the collection view, with no
        ' current record selected.
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_None)

        Return New ServerReplyContext

    End Function

    Public Async Function GetLookupByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            VmList.Clear()
        End If


        Using dproxy As New GroupEvidenceProxy(UseMaster, False)

            Dim dbReply = Await dproxy.GroupEvidenceLookupByGroupMemberIDAsync(GroupMemberID)

            If dbReply.Success = False Then
                Return dbReply.ToServerReplyContext
            End If

            For Each group In dbReply.ModelList

                ' When appending to an existing list, a returned entry whose GroupEvidence key is
                ' already present is skipped, so merging twice adds no duplicates; after a clear
                ' the check is not needed.
                If ClearList = False Then

                    If VmList.Any(Function(x) x.GroupEvidence = group.GroupEvidence) = True Then
                        Continue For
                    End If


                End If
                Await (New GroupEvidenceViewModel(Me, True, Nothing, New LKGroupEvidenceViewModel With {.LKGroupEvidenceModel = group}, False)).InitialiseDataloadAsync()
            Next

        End Using


        Return New ServerReplyContext


    End Function

    ''' <summary>
    ''' The list is cleared only when the server returns a model, so a failed or empty reply leaves
    ''' the current items untouched.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim dbReply = Await (New GroupEvidenceProxy(UseMaster, False)).GetGroupEvidenceModelAsync(ID)


        If dbReply.Success = True AndAlso dbReply.Model IsNot Nothing Then

            VmList.Clear()
            Await (New GroupEvidenceViewModel(Me, True, dbReply.Model, Nothing, False)).InitialiseDataloadAsync()

            If IsDependancyViewModel = False Then

                LookupsLoaded = Await LoadLookupsAsync()

            End If

            ' Both list properties are raised so that bindings to either the full or the filtered
            ' list refresh.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return dbReply

    End Function

    ''' <summary>
    ''' Paging: Offset 0 clears the list before loading, and any later offset appends; for example,
    ''' Offset 0 Take 50 then Offset 50 Take 50 gives 100 items. IncludeArchive is read from the
    ''' shared XperiosViewModel setting.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Using dproxy As New GroupEvidenceProxy(UseMaster, False)

            Dim dbReply = Await dproxy.GetGroupEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await LoadListAsync(dbReply, Offset = 0)

            Return dbReply.ToServerReplyContext

        End Using

    End Function


    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls append, and LoadListAsync does no key
    ''' check of its own.
    ''' </summary>
    Public Async Function GetItemsByGroupMemberIDAsync(GroupMemberID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEvidenceModel))

        Dim dbReply = Await (New GroupEvidenceProxy(UseMaster, False)).GetGroupEvidenceModelListByGroupMemberIDAsync(GroupMemberID)

        Await LoadListAsync(dbReply, ClearList)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookupsAsync()

        End If

        Return dbReply

    End Function

    ''' <summary>
    ''' On a failed reply nothing is cleared, no items are built and no change notification is
    ''' raised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupEvidenceModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success = True Then
            If ClearList = True Then
                VmList.Clear()
            End If

            For Each dto In ServerReply.ModelList
                Await (New GroupEvidenceViewModel(Me, True, dto, Nothing, False)).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function


    ''' <summary>
    ''' Matches incoming models to existing items by GroupEvidence key: a match gets the new
    ''' ItemModel, otherwise a new item is built. Both then reload and fetch linked tables, while
    ''' items absent from ItemList are kept.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of GroupEvidenceModel)) As Task

        For Each Item In ItemList

            Dim ItemToLink = VmList.Where(Function(x) x.GroupEvidence = Item.GroupEvidence).FirstOrDefault

            If ItemToLink Is Nothing Then

                ItemToLink = New GroupEvidenceViewModel(Me, True, Item, Nothing, False)

            Else

                ItemToLink.ItemModel = Item

            End If

            Await ItemToLink.InitialiseDataloadAsync

            Await ItemToLink.GetLinkedTablesAsync

        Next


    End Function

#End Region

#Region "Update Command"

    ''' <summary>
    ''' ObjectStateAction, Modified and Added by default, decides which items count as needing an
    ''' update; any failing step returns its reply at once, leaving the later steps undone.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.StateAction_ModifiedAdded) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext

        Dim dproxy As New GroupEvidenceProxy(UseMaster, False)

        Dim addModels As New List(Of GroupEvidenceModel)

        Dim deleteModels As New List(Of Guid)

        ' Every item runs its process hook, changed or not, so a failure here stops the save
        ' before anything is sent.
        For Each vm In VmList
            Reply = Await vm.BeforeUpdateProcessUserCodeAsync()

            If Reply.Success = False Then
                Return Reply
            End If
        Next

        For Each item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            Reply = Await item.BeforeUpdateUserCodeAsync()
            If Reply.Success = False Then
                Return Reply
            End If
        Next

        ' The selection is made after the hooks, so changes the hooks make to object state are
        ' included.
        Dim updateModels = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(GroupEvidenceViewModel) GroupEvidenceViewModel.ItemModel).ToList()

        ' With nothing to update, all server calls and the UpdateProgress step are skipped, but
        ' the after-process hooks and change acceptance below still run.
        If updateModels.Count > 0 Then

            Reply = Await dproxy.UpdateGroupEvidenceModelListAsync(updateModels)

            If Reply.Success = False Then
                Return Reply
            End If

            If Reply.Success = True Then

                ' After the batch save, saved items reload their lookup model by key; a failed or
                ' empty reply leaves the old lookup model in place.
                For Each item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    Dim FreshLKModelReply As ServerLKModelReplyContext(Of LKGroupEvidenceModel) = Await dproxy.GroupEvidenceLookupItemAsync(item.GroupEvidence)

                    If FreshLKModelReply.Success = True AndAlso item.LKGroupEvidenceViewModel IsNot Nothing AndAlso FreshLKModelReply.Model IsNot Nothing Then

                        item.LKGroupEvidenceViewModel.LKGroupEvidenceModel = FreshLKModelReply.Model

                    End If

                Next

            Else

                Return Reply

            End If

            ' Only items whose lookup view model has ModifyProperties True feed the sync calls:
            ' added or modified items are copied field by field into new models, and deleted items
            ' give only their key.
            For Each item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                If item.LKGroupEvidenceViewModel IsNot Nothing AndAlso item.LKGroupEvidenceViewModel.ModifyProperties = True Then

                    If item.ItemModel.IsAddedOrModified Then
                        Dim dto As New GroupEvidenceModel()
                        dto.GroupEvidence = item.GroupEvidence
                        dto.GroupMemberID = item.GroupMemberID
                        dto.GroupEvidenceDsc = item.GroupEvidenceDsc
                        dto.MediaType = item.MediaType
                        dto.FileExtension = item.FileExtension
                        dto.LinkURL = item.LinkURL
                        dto.DateEvidenceProvided = item.DateEvidenceProvided
                        addModels.Add(dto)
                    ElseIf item.ItemModelBase.IsDeleted Then
                        deleteModels.Add(item.GroupEvidence)
                    End If

                End If

            Next

            If addModels.Count > 0 Then

                ' Adds are synced before deletes, and each is sent only when its list is
                ' non-empty.
                Reply = Await dproxy.UpdateGroupEvidenceListToSyncAsync(True, addModels)

                If Reply.Success = False Then
                    Return Reply
                End If

            End If

            If deleteModels.Count > 0 Then

                Reply = Await dproxy.DeleteGroupEvidenceListToSyncAsync(True, deleteModels)

                If Reply.Success = False Then
                    Return Reply
                End If

            End If

            For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                Reply = Await vm.AfterUpdateUserCodeAsync
                If Reply.Success = False Then
                    Return Reply
                End If
            Next

            ' Progress moves by one per successful batch, matching the single stage that
            ' IncrementUpdateStages adds.
            If RootViewModel IsNot Nothing Then

                RootViewModel.UpdateProgress += 1

            End If

        End If

        ' On a hook failure only the failing item has Modified set to False before returning, and
        ' no item has its changes accepted.
        For Each vm In VmList
            Reply = Await vm.AfterUpdateProcessUserCodeAsync()
            If Reply.Success = False Then
                vm.Modified = False
                Return Reply
            End If
        Next


        ' ToList takes a snapshot so that items can be removed from VmList inside the loop; items
        ' still marked Deleted after AcceptAllChanges are removed from the list.
        For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = ObjectStateEnum.ObjectState_Deleted Then
                VmList.Remove(vm)
            End If
        Next

        ' With an empty list this is still the new default reply; otherwise it is the last reply
        ' assigned above.
        Return Reply

    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' There are no lookups to load, so this always reports True and LookupsLoaded becomes True
    ''' whenever a loader calls it.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Return Await Task.FromResult(True)

    End Function

#End Region

End Class
