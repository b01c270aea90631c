' Holds a list of SLARequestChangeViewModel items and moves them between the screen and the server
' through SLARequestChangeProxy. Load methods fetch either lightweight lookup models or full
' SLARequestChangeModel records, wrap each in a view model, run its InitialiseDataloadAsync, and
' first clear the list or merge into it. UpdateListAsync saves pending changes in a fixed order:
' user-code hooks, a bulk save, a lookup reload, sync and delete calls, then local acceptance of
' changes. The Activity lookup is fetched once by LoadLookupsAsync or, when IsDependancyViewModel
' is True, read by name from ParentViewModel, so a dependency collection needs a parent that
' exposes ActivityLK and AvailableActivityLK.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Supplies column captions, the Activity lookup and load and save helpers for the list. VmList,
''' RootViewModel, UseMaster and LookupsLoaded are not declared here and are used as inherited from
''' ListBaseViewModelCollection.
''' </summary>
Public Class SLARequestChangeViewModelCollection
    Inherits ListBaseViewModelCollection(Of SLARequestChangeViewModel)

#Region "Constructors"
    ''' <param name="IsDependancyViewModel">Determines whether the Lookups should be taken from Parent view or whether it should have its own</param>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        ' Root, parent and dependency flag are all assigned before InitialiseViewModel runs, so
        ' that call already sees them. A dependency collection reads its lookups through
        ' ParentViewModel, so ParentViewModel must not be Nothing in that case.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

    '-- Change below to true or remove it, if you want to build child Items from joined tables client side, if you want a flat grid structure with one record per row you can leave will leave as false
        Me.ComplexViewModel = False

        ' Runs last, after every field above has its final value.
        InitialiseViewModel()
    End Sub
#End Region

#Region "User Language Text"
    ''' <summary>
    ''' Every caption property follows the same rule: a user-specific label found by UserGetLabelDsc
    ''' wins, and when it reports False the text comes from GetLanguageString with the key and the
    ''' English default. For example, with no user label for "Actioned", the caption is whatever the
    ''' language table holds for "Actioned", else "Actioned".
    ''' </summary>
    Public ReadOnly Property Actioned_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("Actioned", strData) = False Then strData = GetLanguageString("Actioned", "Actioned")
            Return strData
        End Get
    End Property
    Public ReadOnly Property Activity_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("Activity", strData) = False Then strData = GetLanguageString("Activity", "Activity")
            Return strData
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("ActivityPlan", strData) = False Then strData = GetLanguageString("ActivityPlan", "Activity Plan")
            Return strData
        End Get
    End Property
    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("ContactID", strData) = False Then strData = GetLanguageString("ContactID", "Contact ID")
            Return strData
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("Notes", strData) = False Then strData = GetLanguageString("Notes", "Notes")
            Return strData
        End Get
    End Property
    Public ReadOnly Property RequestDate_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("RequestDate", strData) = False Then strData = GetLanguageString("RequestDate", "Request Date")
            Return strData
        End Get
    End Property
    Public ReadOnly Property RequiredDayNo_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("RequiredDayNo", strData) = False Then strData = GetLanguageString("RequiredDayNo", "Required Day No")
            Return strData
        End Get
    End Property
    Public ReadOnly Property RequiredDuration_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("RequiredDuration", strData) = False Then strData = GetLanguageString("RequiredDuration", "Required Duration")
            Return strData
        End Get
    End Property
    Public ReadOnly Property RequiredTime_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("RequiredTime", strData) = False Then strData = GetLanguageString("RequiredTime", "Required Time")
            Return strData
        End Get
    End Property
    Public ReadOnly Property RequiredWeekStart_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("RequiredWeekStart", strData) = False Then strData = GetLanguageString("RequiredWeekStart", "Required Week Start")
            Return strData
        End Get
    End Property
    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim strData As String = ""
            If UserGetLabelDsc("SchoolID", strData) = False Then strData = GetLanguageString("SchoolID", "School ID")
            Return strData
        End Get
    End Property
    Public ReadOnly Property SLARequestChange_ColLabel As String
        Get
            Dim strData As String = ""
            ' The default text here is "SLARequest Change", without a space inside the first word;
            ' it is shown when neither lookup supplies a label.
            If UserGetLabelDsc("SLARequestChange", strData) = False Then strData = GetLanguageString("SLARequestChange", "SLARequest Change")
            Return strData
        End Get
    End Property
#End Region

#Region "Update Stage"
    ''' <summary>
    ''' This function checks all the Items in the collection and increments the UpdateStatge of the root ViewModel if there are any Items that need to be updated or saved
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' Without a root there is no stage counter to raise, so the check is skipped entirely.
        If Me.RootViewModel IsNot Nothing Then
            'check if there are any records that have changed, if so increment the update stage
            Dim q = From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()
            ' The stage rises by one for the whole collection, not once per item. With three items
            ' of which two are modified, UpdateStages goes from 4 to 5. Items whose ItemModelBase
            ' is Nothing never count.
            If q.Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Public Viewmodel Members"


    ''' <summary>
    ''' Holds the lookup only for a collection that owns its lookups. In dependency mode the getter
    ''' ignores this field.
    ''' </summary>
    Private m_ActivityLK As List(Of LKActivityViewModel)
    ''' <summary>
    ''' The setter always writes the private field. While IsDependancyViewModel is True, reads still
    ''' come from the parent's "ActivityLK" value, so an assigned list only becomes visible once the
    ''' flag is False.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            'changed to have only one lookup,
            'to add dependency views where the lookup is on the parent if desired.

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
            Else
                Return m_ActivityLK
            End If
        End Get
        Set(value As List(Of LKActivityViewModel))
            m_ActivityLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode the parent's already filtered list is returned as is. Otherwise the full
    ''' ActivityLK list goes through FilterLookup for the "Activity" column. Before LoadLookupsAsync
    ''' has run, ActivityLK is still Nothing at that point.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
            End If

            Return Me.FilterLookup(Of LKActivityViewModel)("Activity", Me.ActivityLK)
        End Get
    End Property


    ''' <summary>
    ''' Fetches one lookup model by ID and wraps it in an item that has no full model, only the LK
    ''' view model. On failure the error context is copied into the reply and ReplyObject stays
    ''' unset. On success the new item is also made the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of SLARequestChangeViewModel))
        Dim Reply As New ServerObjectReplyContext(Of SLARequestChangeViewModel)

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupItemAsync(ID)
            If GetLKMOdelReply.Success = False Then
                Reply.SetError(GetLKMOdelReply.ErrorContext, "")
                Return Reply
            End If

            ' The third argument is Nothing because only the lightweight lookup model was fetched.
            ' Code that needs the full record must load it with GetItemAsync instead.
            Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = GetLKMOdelReply.Model}, False)

            'call any dataload stuff
            Await VM.InitialiseDataloadAsync

            Reply.ReplyObject = VM
            ' Runs before the proxy is disposed at End Using. The reply is returned only after the
            ' item has become current.
            Await SetCurrentListItemAsync(VM)
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Predicate is passed straight to the proxy, and the empty default places no condition of its
    ''' own on the request. Nothing here adds the items to VmList: each is built with Me as its
    ''' owner, so it reaches the list only through what that constructor does with this collection.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed request with ClearList True leaves
        ' the list empty.
        If ClearList Then VmList.Clear()

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupAsync(Predicate)
            If GetLKMOdelReply.Success = False Then Return GetLKMOdelReply.ToServerReplyContext

            For Each lkitm In GetLKMOdelReply.ModelList
                Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = lkitm}, False)
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        ' Refreshes the list without moving the current record. The GetLookupBy methods below
        ' return without this call.
        RefreshCollectionList(SetCurrentRecordEnum.NoChnage)

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' With ClearList False, any model whose SLARequestChange ID is already in VmList is skipped.
    ''' For example, if the list holds A and B and the server returns A and C, only C is added. With
    ''' ClearList True the list is emptied first, so nothing is skipped.
    ''' </summary>
    Public Async Function GetLookupByActivityAsync(Activity As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupByActivityAsync(Activity)
            If GetLKMOdelReply.Success = False Then Return GetLKMOdelReply.ToServerReplyContext

            For Each mdlitm In GetLKMOdelReply.ModelList

                ' The check reads VmList on each pass, so an item added earlier in this loop also
                ' blocks a later duplicate in the same reply.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.SLARequestChange = mdlitm.SLARequestChange) Then Continue For

                Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = mdlitm}, False)
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByActivityAsync, filtered by activity plan instead. The list is
    ''' cleared before the call, so a failure with ClearList True leaves it empty.
    ''' </summary>
    Public Async Function GetLookupByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupByActivityPlanAsync(ActivityPlan)
            If GetLKMOdelReply.Success = False Then Return GetLKMOdelReply.ToServerReplyContext

            For Each mdlitm In GetLKMOdelReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.SLARequestChange = mdlitm.SLARequestChange) Then Continue For

                Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = mdlitm}, False)
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByActivityAsync, filtered by contact. Existing IDs are skipped only
    ''' when the list was not cleared.
    ''' </summary>
    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupByContactIDAsync(ContactID)
            If GetLKMOdelReply.Success = False Then Return GetLKMOdelReply.ToServerReplyContext

            For Each mdlitm In GetLKMOdelReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.SLARequestChange = mdlitm.SLARequestChange) Then Continue For

                Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = mdlitm}, False)
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as GetLookupByActivityAsync, filtered by school. Existing IDs are skipped only
    ''' when the list was not cleared.
    ''' </summary>
    Public Async Function GetLookupBySchoolIDAsync(SchoolID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)

            Dim GetLKMOdelReply = Await PR.SLARequestChangeLookupBySchoolIDAsync(SchoolID)
            If GetLKMOdelReply.Success = False Then Return GetLKMOdelReply.ToServerReplyContext

            For Each mdlitm In GetLKMOdelReply.ModelList

                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.SLARequestChange = mdlitm.SLARequestChange) Then Continue For

                Dim VM As New SLARequestChangeViewModel(Me, True, Nothing, New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = mdlitm}, False)
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' The proxy here is created inline rather than inside a Using block.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim Reply As ServerModelReplyContext(Of SLARequestChangeModel)
        Reply = Await New SLARequestChangeProxy(Me.UseMaster, False).GetSLARequestChangeModelAsync(ID)

        ' A failed call or a missing record returns the reply as is, before anything is cleared.
        ' The list keeps its old items in that case.
        If Reply.Success = False OrElse Reply.Model Is Nothing Then Return Reply

        'clear list
        VmList.Clear()

        ' The item gets the full model and no LK view model, the reverse of the lookup loaders.
        ' UpdateListAsync reloads lookup data and builds sync models only for items that have an
        ' LK view model.
        Dim VM As New SLARequestChangeViewModel(Me, True, Reply.Model, Nothing, False)
        Await VM.InitialiseDataloadAsync
        'load Lookups
        If Me.IsDependancyViewModel = False Then
            ' A dependency collection skips this because its lookups come from the parent.
            ' LoadLookupsAsync returns at once once LookupsLoaded is True.
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Both notifications are raised, so bindings to either the raw list or the filtered list
        ' refresh.
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

        Return Reply
    End Function

    ''' <summary>
    ''' Offset = 0 becomes the ClearList argument, so the first page replaces the list and later
    ''' pages append. For example, Offset 0 and Take 50 clear the list, then Offset 50 and Take 50
    ''' add records 51 to 100. IncludeArchive is taken from XperiosViewModel on every call.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim Reply As ServerModelListReplyContext(Of SLARequestChangeModel)
        Using PR As New SLARequestChangeProxy(Me.UseMaster, False)
            Reply = Await PR.GetSLARequestChangeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' If the reply failed, LoadListAsync leaves the list untouched, and the failure
            ' reaches the caller only through the returned context.
            Await LoadListAsync(Reply, Offset = 0)

            Return Reply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, the opposite of the lookup loaders, so repeated calls
    ''' accumulate. Models are not compared with the ones already held.
    ''' </summary>
    Public Async Function GetItemsByActivityAsync(Activity As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))

        Dim Reply As ServerModelListReplyContext(Of SLARequestChangeModel)
        Reply = Await New SLARequestChangeProxy(Me.UseMaster, False).GetSLARequestChangeModelListByActivityAsync(Activity)

        ' Loading runs before the lookups, so lookups are fetched even when this reply failed.
        Await LoadListAsync(Reply, ClearList)

        'load Lookups
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByActivityAsync, filtered by activity plan. It returns the full model
    ''' list reply rather than a plain ServerReplyContext.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))

        Dim Reply As ServerModelListReplyContext(Of SLARequestChangeModel)
        Reply = Await New SLARequestChangeProxy(Me.UseMaster, False).GetSLARequestChangeModelListByActivityPlanAsync(ActivityPlan)

        Await LoadListAsync(Reply, ClearList)

        'load Lookups
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByActivityAsync, filtered by contact. Loading appends by default.
    ''' </summary>
    Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))

        Dim Reply As ServerModelListReplyContext(Of SLARequestChangeModel)
        Reply = Await New SLARequestChangeProxy(Me.UseMaster, False).GetSLARequestChangeModelListByContactIDAsync(ContactID)

        Await LoadListAsync(Reply, ClearList)

        'load Lookups
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByActivityAsync, filtered by school. Loading appends by default.
    ''' </summary>
    Public Async Function GetItemsBySchoolIDAsync(SchoolID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeModel))

        Dim Reply As ServerModelListReplyContext(Of SLARequestChangeModel)
        Reply = Await New SLARequestChangeProxy(Me.UseMaster, False).GetSLARequestChangeModelListBySchoolIDAsync(SchoolID)

        Await LoadListAsync(Reply, ClearList)

        'load Lookups
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function


    ''' <summary>
    ''' Loads the a collection of data into this collection
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SLARequestChangeModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves the list exactly as it was, including any earlier items, and
        ' raises no notifications.
        If ServerReply.Success = False Then Exit Function

        If ClearList Then VmList.Clear()
        For Each mdlItem In ServerReply.ModelList
            Dim VM As New SLARequestChangeViewModel(Me, True, mdlItem, Nothing, False)
            Await VM.InitialiseDataloadAsync
        Next

        'just raise the property changed to refresh the filtered list
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function


    ''' <summary>
    ''' Merges by SLARequestChange ID. A matching item gets the new model in place, and any other
    ''' model becomes a new item. Items already in VmList with no match in ItemList are left alone.
    ''' Each touched item is re-initialised and then loads its linked tables, in that order. No list
    ''' notification is raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of SLARequestChangeModel)) As Task
        For Each mdlItem In ItemList
            ' FirstOrDefault yields Nothing when there is no match, which leads to the new-item
            ' branch below.
            Dim VM = VmList.Where(Function(x) x.SLARequestChange = mdlItem.SLARequestChange).FirstOrDefault
            If VM Is Nothing Then
                VM = New SLARequestChangeViewModel(Me, True, mdlItem, Nothing, False)
            Else
                VM.ItemModel = mdlItem
            End If

            Await VM.InitialiseDataloadAsync()

            'Get any linked Tables/Links here?
            Await VM.GetLinkedTablesAsync
        Next

    End Function

    ''' <summary>
    ''' The proxy is not disposed here. ObjectStateAction narrows which pending states count as
    ''' needing a save. Every failing step returns at once, so later hooks never run and
    ''' AcceptAllChanges is never reached, leaving the models' pending state as it was.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim PR As New SLARequestChangeProxy(Me.UseMaster, False)
        Dim SyncModelList As New List(Of SLARequestChangeModel)
        Dim ddeleted As New List(Of Guid)

        'first run the Before CRUD stuff
        For Each itm In VmList
            ' This hook runs for every item, changed or not. A single failure stops the whole save
            ' before anything is sent.
            Reply = Await itm.BeforeUpdateProcessUserCodeAsync
            If Reply.Success = False Then Return Reply
        Next

        'run the Before Update code for the items that need to be saved
        For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items that need saving under ObjectStateAction run this hook.
            Reply = Await itm.BeforeUpdateUserCodeAsync
            If Reply.Success = False Then Return Reply
        Next

        'save all
        Dim q = VmList _
            .Where(Function(SLARequestChangeViewModel) SLARequestChangeViewModel.ItemModelBase IsNot Nothing AndAlso SLARequestChangeViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)) _
            .Select(Function(SLARequestChangeViewModel) SLARequestChangeViewModel.ItemModel) _
            .ToList

        ' When nothing needs saving, all server steps are skipped and only the after-process hooks
        ' and the cleanup run. The returned reply is then the last hook result, or the initial
        ' empty context if VmList is empty.
        If q.Count > 0 Then
            Reply = Await PR.UpdateSLARequestChangeModelListAsync(q)
            If Reply.Success = False Then Return Reply

            'for genny relational stuff where a security workgroup asscociation is added fromt he other side
            'reload the objects to get the updates made on the server side after Save
            If Reply.Success Then
                ' WasAddedOrModified picks the items just saved, so their lookup copies can be
                ' refreshed with values the server set during the save.
                Dim AddedOrModifiedList = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified = True)
                For Each itm In AddedOrModifiedList
                    Dim sGetReply = Await PR.SLARequestChangeLookupItemAsync(itm.SLARequestChange)
                    If sGetReply.Success Then
                        'only do if LKViewModel is present! otherwise user is not allowed to reload the their parent!
                        If itm.LKSLARequestChangeViewModel IsNot Nothing Then
                            ' Reads as "model is not Nothing". An empty reply keeps the old lookup
                            ' model.
                            If sGetReply.Model Is Nothing = False Then
                                itm.LKSLARequestChangeViewModel.LKSLARequestChangeModel = sGetReply.Model
                            End If
                        End If
                    End If
                Next
            Else
                Return Reply
            End If

            'collect the items to sync or delete
            For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If itm.LKSLARequestChangeViewModel IsNot Nothing AndAlso itm.LKSLARequestChangeViewModel.ModifyProperties Then
                    If itm.ItemModel.IsAddedOrModified() Then
                        ' The sync copy is built from the view model's properties, not the
                        ' ItemModel object. Added and modified items send all twelve fields, while
                        ' deleted items send only their ID.
                        Dim SyncModel As New SLARequestChangeModel With {
                            .SLARequestChange = itm.SLARequestChange,
                            .RequestDate = itm.RequestDate,
                            .ContactID = itm.ContactID,
                            .SchoolID = itm.SchoolID,
                            .ActivityPlan = itm.ActivityPlan,
                            .Activity = itm.Activity,
                            .RequiredWeekStart = itm.RequiredWeekStart,
                            .RequiredDayNo = itm.RequiredDayNo,
                            .RequiredTime = itm.RequiredTime,
                            .RequiredDuration = itm.RequiredDuration,
                            .Actioned = itm.Actioned,
                            .Notes = itm.Notes}
                        SyncModelList.Add(SyncModel)
                    ElseIf itm.ItemModelBase.IsDeleted() Then
                        ddeleted.Add(itm.SLARequestChange)
                    End If
                End If
            Next

            If SyncModelList.Count > 0 Then
                ' Upserts run before deletes. Each call is made only when its list is not empty.
                Reply = Await PR.UpdateSLARequestChangeListToSyncAsync(True, SyncModelList)
                If Reply.Success = False Then Return Reply
            End If

            If ddeleted.Count > 0 Then
                Reply = Await PR.DeleteSLARequestChangeListToSyncAsync(True, ddeleted)
                If Reply.Success = False Then Return Reply
            End If

            'run the After Update code for the items that were saved
            For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ' Runs only for items whose state shows they were added, modified or deleted in
                ' this save.
                Reply = Await itm.AfterUpdateUserCodeAsync
                If Reply.Success = False Then Return Reply
            Next

            'increment the update progress and stage values
            If Me.RootViewModel IsNot Nothing Then
                ' UpdateProgress rises once per successful save of this collection, not per item.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        'Now run the After CRUD Code for all the items in the collection
        For Each itm In VmList
            ' Runs for every item. A failing item has Modified cleared before the error is
            ' returned, and items after it do not run the hook.
            Reply = Await itm.AfterUpdateProcessUserCodeAsync
            If Reply.Success = False Then
                itm.Modified = False
                Return Reply
            End If
        Next

        'Clena up Models
        For Each itm In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            itm.ItemModel.AcceptAllChanges()
            If itm.ItemModel.ObjectState = ObjectStateEnum.EntityDeleted Then
                VmList.Remove(itm)
            End If
        Next


        Return Reply
    End Function

    ''' <summary>
    ''' Always returns True, even when the Activity fetch fails, so callers cannot tell a failed
    ''' lookup from a loaded one. Once LookupsLoaded is set, later calls do nothing.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True

        If IsDependancyViewModel = False Then
            Dim ActivityLKReply As ServerLKModelListReplyContext(Of LKActivityModel)
            ' An empty predicate is passed to ActivityLookupAsync.
            ActivityLKReply = Await New ActivityProxy(Me.UseMaster, False).ActivityLookupAsync("")

            Dim ActivityLKVMList As New List(Of LKActivityViewModel)
            If ActivityLKReply.Success Then
                For Each itm In ActivityLKReply.ModelList
                    ActivityLKVMList.Add(New LKActivityViewModel With {.LKActivityModel = itm})
                Next

                Me.ActivityLK = ActivityLKVMList
            Else
                ' A failed fetch installs an empty list instead of Nothing, so AvailableActivityLK
                ' gets a list to filter.
                Me.ActivityLK = New List(Of LKActivityViewModel)
            End If

            RaisePropertyChanged("AvailableActivityLK")
            ' Raised so bindings that depend on the Activity lookup read it again.
            RaisePropertyChanged("Activity_DisplayName")

        End If

        ' A dependency collection is also marked as loaded without fetching anything, because its
        ' lookup is always read from the parent.
        Me.LookupsLoaded = True

        Return True

    End Function
#End Region


End Class
