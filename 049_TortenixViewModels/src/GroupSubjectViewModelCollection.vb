' Holds the group-subject view models for one parent record card. It fills them from server
' replies or from a list passed in, and sends their changes back through GroupSubjectProxy. Data
' arrives through GetItem, through GetItemsByGroupID via LoadList, or through LoadDependantList,
' and each path ends with a selection and property-change notifications so bound views refresh.
' UpdateListAsync writes edits out in three steps: sync updates, then sync deletes, then the full
' model update, and it stops at the first failed sync call. IncrementUpdateStages raises the
' parent record card's UpdateStages counter and UpdateListAsync raises its UpdateProgress counter,
' so both need the parent set through the second constructor.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class GroupSubjectViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupSubjectViewModel)


    '–––– Constructors ––––
#Region "Constructors"

    '**** Default - Needed to declare List of GroupSubjects in other parent ViewModels
    Public Sub New()

    End Sub

    '**** Constructor + Parent
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        ' When no separate ParentViewModel is given, the record card also serves as the general
        ' parent. IsDependancyViewModel defaults to True, which makes GetItem and
        ' GetItemsByGroupID skip LoadLookups.
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

    '–––– LoadList ––––
#Region "LoadList"

    '**** LoadList ****
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of GroupSubjectModel))

        '**** Is Successful? ****
        If ServerReply.Success Then

            '**** Clear existing List ****
            vmList.Clear()

            '**** Populate vmList with SubjectViewModels created from ServerReplyContext.ModelList ****
            Dim GroupSubjectModel As GroupSubjectModel

            ' Each GroupSubjectViewModel is built with this collection as its parent, and the
            ' reply's model is assigned to ItemModelBase.
            For Each GroupSubjectModel In ServerReply.ModelList
                Dim SubjectViewModel As New GroupSubjectViewModel(Me, True) With {.ItemModelBase = GroupSubjectModel}
            Next

            '**** Update Presentation Layers ****
            RaisePropertyChanged("vmList")
            ' Both notifications are raised only on success. A failed reply leaves vmList as it
            ' was, yet the selection below still runs if that earlier list has items.
            RaisePropertyChanged("vmFilteredList")

        End If

        '**** Set vmSelected ****
        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

    '**** LoadDependantList - Takes in an existing list.  Builds vmList from list of GroupSubjectModels ****
    Public Sub LoadDependantList(ByVal ItemList As List(Of GroupSubjectModel))

        '**** Define vmList ****
        vmList = New ObjectModel.ObservableCollection(Of GroupSubjectViewModel)

        '**** Populate vmList with SubjectViewModels created from ItemList ****
        Dim GroupSubjectModel As GroupSubjectModel

        ' vmList is replaced by a new ObservableCollection rather than cleared, so views bound to
        ' the old instance only pick up the new one after the vmList notification below. Items
        ' here receive their model through ItemModel, not ItemModelBase as in LoadList.
        For Each GroupSubjectModel In ItemList
            Dim SubjectViewModel As New GroupSubjectViewModel(Me, True) With {.ItemModel = GroupSubjectModel}
        Next

        '**** Set vmSelected ****
        If vmList.Count > 0 Then SetSelected(-1, True)

        '**** Update Presentation Layers ****
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

#End Region

    '–––– Add ––––
#Region "Add"

    '*** Add GroupSubject ****
    Public Function Add(ByVal GroupSubjectModel As GroupSubjectModel) As GroupSubjectViewModel

        '**** Create new SubjectViewModel ****
        Dim SubjectViewModel = New GroupSubjectViewModel(Me, True) With {.ID = GroupSubjectModel.GroupSubject,
                                                                         .ItemModelBase = GroupSubjectModel}

        '**** Return new SubjectViewModel ****
        Return SubjectViewModel

    End Function

#End Region

    '–––– RefreshModifiedItem ––––
    '**** RefreshModifiedItem ****
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        '**** Trigger change notification on update ****
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault().RaisePropertyChanged("")

    End Sub

    '–––– UpdateStages ––––
#Region "UpdateStages"

    '**** IncrementUpdateStage ****
    Public Sub IncrementUpdateStages()

        '**** Count changes ****
        If ParentRecordCardViewModel IsNot Nothing Then
            ' There is one increment per call however many items changed. With three modified
            ' items UpdateStages still rises by 1, and with none it is left alone. Items without
            ' an ItemModelBase are ignored.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#End Region

    '–––– Properties ––––
#Region "Properties"

    'Design Mode Property
    Public Shared ReadOnly Property GroupSubjectViewModelCollection_DesignMode As GroupSubjectViewModelCollection

        Get

            ' A fresh collection holding one design-time item is built on every read. The
            ' parameterless constructor leaves all parent references unset.
            Dim GroupSubjectViewModelCollection As New GroupSubjectViewModelCollection
            GroupSubjectViewModelCollection.vmList.Add(GroupSubjectViewModel.GroupSubjectViewModel_DesignMode)

            Return GroupSubjectViewModelCollection

        End Get

    End Property

#End Region

    '–––– Methods ––––
#Region "Methods"

    '–––– Model Operations ––––
#Region "Model Operations"

    '**** GetItem ****
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        '**** Load vmList ****
        Dim GroupSubjectProxy As New GroupSubjectProxy
        ' The list is cleared only when the reply succeeds and carries a model. A miss leaves the
        ' current items in place, and the reply is still returned to the caller.
        Dim ServerModelReplyContext As ServerModelReplyContext(Of GroupSubjectModel) = Await GroupSubjectProxy.GetGroupSubjectAsync(ID, False)

        '**** Is Successful? ****
        If ServerModelReplyContext.Success AndAlso ServerModelReplyContext.Model IsNot Nothing Then

            '**** Clear existing List ****
            vmList.Clear()

            '**** Populate vmList with SubjectViewModels created from ServerReplyContext.ModelList ****
            Dim SubjectViewModel = New GroupSubjectViewModel(Me, True) With {.ItemModelBase = ServerModelReplyContext.Model}

            '**** Load Lookups ****
            If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookups()

            '**** Set vmSelected ****
            SetSelected(-1, True)

            '**** WPF Refresh ****
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        '**** Return ServerReplyContext ****
        Return ServerModelReplyContext

    End Function

    '**** GetItemsByGroupID ****
    Public Async Function GetItemsByGroupID(ByVal GroupID As Guid) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))

        '**** Load vmList ****
        Dim GroupSubjectProxy As New GroupSubjectProxy
        ' LoadList is called whatever the reply's outcome. Lookups are loaded afterwards only when
        ' the collection is not a dependency.
        Dim ServerModelListReplyContext As ServerModelListReplyContext(Of GroupSubjectModel) = Await GroupSubjectProxy.GetGroupSubjectByGroupIDAsync(GroupID, False)

        '**** Load List ****
        LoadList(ServerModelListReplyContext)

        '**** Load Lookups ****
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookups()

        '**** Return ServerReplyContext ****
        Return ServerModelListReplyContext

    End Function

#End Region

    '–––– Management Methods ––––
#Region "Management Methods"

    '**** Update List ****
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        '**** Define ****
        Dim ServerReplyContext As New ServerReplyContext
        Dim GroupSubjectProxy As New GroupSubjectProxy

        '**** Get List of ToSync changes ****
        Dim ToSyncUpdateItemModels As New List(Of syncGroupSubjectModel)
        Dim ToSyncDeleteGroupSubjects As New List(Of Guid)

        ' Each changed item goes into at most one of the two sync lists. Items whose lookup view
        ' model reports ModifyProperties become sync updates even if they are also deleted, and
        ' only the remaining items are checked for deletion.
        For Each GroupSubjectViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            '**** Sort Items ****
            If GroupSubjectViewModel.LKGroupSubjectViewModel IsNot Nothing AndAlso GroupSubjectViewModel.LKGroupSubjectViewModel.ModifyProperties = True Then

                '**** Generate syncModel ****
                Dim syncModel As New syncGroupSubjectModel With
                    {.GroupSubject = GroupSubjectViewModel.GroupSubject,
                    .GroupID = GroupSubjectViewModel.GroupID,
                    .Subject = GroupSubjectViewModel.Subject}

                ToSyncUpdateItemModels.Add(syncModel)

            Else
                If GroupSubjectViewModel.ItemModelBase.IsDeleted Then ToSyncDeleteGroupSubjects.Add(GroupSubjectViewModel.GroupSubject)

            End If

        Next

        '**** Update/Delete SyncModels to Peristence Layer ****
        If ToSyncUpdateItemModels.Count > 0 Then
            ' Sync updates are sent before sync deletes. A failed reply from either is returned at
            ' once, so the full update below never runs after a sync failure.
            ServerReplyContext = Await GroupSubjectProxy.UpdateGroupSubjectListToSyncAsync(True, ToSyncUpdateItemModels, False)
            If Not ServerReplyContext.Success Then Return ServerReplyContext
        End If
        If ToSyncDeleteGroupSubjects.Count > 0 Then
            ServerReplyContext = Await GroupSubjectProxy.DeleteGroupSubjectListToSyncAsync(True, ToSyncDeleteGroupSubjects, False)
            If Not ServerReplyContext.Success Then Return ServerReplyContext
        End If

        '**** Get Updated Items ****
        Dim UpdatedItems As List(Of GroupSubjectModel) = (From GroupSubjectViewModel In vmList Where GroupSubjectViewModel.ItemModelBase IsNot Nothing AndAlso GroupSubjectViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select GroupSubjectViewModel.ItemModel).ToList

        '**** Update Database ****
        If UpdatedItems.Count > 0 Then
            ' UpdatedItems holds the ItemModel of every added, modified or deleted item, so
            ' deletions also travel in this call. After this block the parent's UpdateProgress
            ' rises by one whenever UpdatedItems was non-empty, even if this update failed. The
            ' context returned is the last reply received, or the one created at the top when
            ' nothing was sent.
            ServerReplyContext = Await GroupSubjectProxy.UpdateGroupSubjectListAsync(UpdatedItems, False)

            '**** Update Lookup items - to update ID, Name ****
            If ServerReplyContext.Success Then

                '**** Update Items - Only update Lookups on added or modified for performance ****
                For Each GroupSubjectViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    ' One lookup request is made per added or modified item, and each is awaited
                    ' in turn. A failed reply or a missing LKGroupSubjectViewModel leaves that
                    ' item's lookup model unchanged.
                    Dim LKGroupSubjectModelReplyContext As ServerLKModelReplyContext(Of LKGroupSubjectModel) = Await GroupSubjectProxy.GroupSubjectLookupItemAsync(GroupSubjectViewModel.GroupSubject, False)
                    If LKGroupSubjectModelReplyContext.Success AndAlso GroupSubjectViewModel.LKGroupSubjectViewModel IsNot Nothing Then

                        GroupSubjectViewModel.LKGroupSubjectViewModel.LKGroupSubjectModel = LKGroupSubjectModelReplyContext.Model

                    End If

                Next

            End If

            '**** Update Parent ParentProgress ****
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        '**** Return ****
        Return ServerReplyContext

    End Function

#End Region

#End Region

    '–––– Lookups ––––
#Region "Lookups"

    '**** LoadLookups ****
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups are fetched here. The already-completed True means a non-dependency
        ' collection always ends with LookupsLoaded set to True.
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
