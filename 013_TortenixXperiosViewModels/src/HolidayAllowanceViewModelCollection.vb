' Moves holiday-allowance records between a HolidayAllowanceProxy and a list of
' HolidayAllowanceViewModel items. Several loaders fetch either full models or lookup models and
' wrap each one in a new item view model. UpdateListAsync sends pending changes back, runs the
' per-item hooks in a fixed order and then settles each item's state. Nothing in this class adds
' to VmList directly: each new item is created with this collection passed as its owner and then
' awaited through InitialiseDataloadAsync. The root view model set in the constructor is shared
' state whose UpdateStages and UpdateProgress counters track saving across collections.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class HolidayAllowanceViewModelCollection
    Inherits ListBaseViewModelCollection(Of HolidayAllowanceViewModel)

    ''' <summary>
    ''' Root, parent and dependency flag are stored before InitialiseViewModel runs, so
    ''' initialisation already sees them. IsDependancyViewModel defaults to True, which makes
    ''' GetItemAsync and GetItemsByContactIDAsync skip LoadLookupsAsync unless a caller passes
    ''' False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False

        Me.InitialiseViewModel()

    End Sub

    Public ReadOnly Property AllowanceDays_ColLabel() As String
        Get

            ' Each _ColLabel property works the same way. UserGetLabelDsc fills rString and
            ' returns True when a user label exists for the field key. On False, the language
            ' string for that key is used, with the English text as its default. rString starts
            ' empty so the call always receives a defined value.
            Dim rString As String = ""
            If Me.UserGetLabelDsc("AllowanceDays", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("AllowanceDays", "Allowance Days")
            End If
            Return rString

        End Get
    End Property

    Public ReadOnly Property AllowanceYear_ColLabel() As String
        Get

            Dim rString As String = ""
            If Me.UserGetLabelDsc("AllowanceYear", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("AllowanceYear", "Allowance Year")
            End If
            Return rString

        End Get
    End Property

    Public ReadOnly Property ContactID_ColLabel() As String
        Get

            Dim rString As String = ""
            If Me.UserGetLabelDsc("ContactID", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return rString

        End Get
    End Property

    Public ReadOnly Property HolidayAllowance_ColLabel() As String
        Get

            Dim rString As String = ""
            If Me.UserGetLabelDsc("HolidayAllowance", rString) = False Then
                rString = XperiosLanguage.GetLanguageString("HolidayAllowance", "Holiday Allowance")
            End If
            Return rString

        End Get
    End Property


    Public Sub IncrementUpdateStages()

      'Increment RootViewModels UpdateStages if needed
      If Me.RootViewModel IsNot Nothing Then
        ' Items without an ItemModelBase are ignored. The root counter rises by at most one per
        ' call, however many items changed. For example, three modified rows still add 1, and no
        ' changes add 0.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
          Me.RootViewModel.UpdateStages += 1
        End If
      End If

    End Sub

    ''' <summary>
    '''   Load the complete list as a lookup list
    ''' </summary>
    ''' <param name="Predicate">optional predicate</param>
    ''' <param name="ClearList">Clear the list before reload</param>
    ''' <returns>ServerReplyContext Object</returns>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' When ClearList is True the list is emptied before the fetch. If the fetch then fails,
        ' the list stays empty and only the error reply is returned.
        If ClearList = True Then Me.VmList.Clear()

        Using ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

            Dim response = Await ds.HolidayAllowanceLookupAsync(Predicate)

            If response.Success = False Then
                Return response.ToServerReplyContext
            End If

            Dim lookupModel As Models.LKHolidayAllowanceModel
            For Each lookupModel In response.ModelList
                ' Each lookup model is wrapped in an LKHolidayAllowanceViewModel and passed with
                ' Nothing as the full model, so these items carry lookup data only.
                Await (New HolidayAllowanceViewModel(Me, True, Nothing, New LKHolidayAllowanceViewModel With {.LKHolidayAllowanceModel = lookupModel}, False)).InitialiseDataloadAsync()
            Next

        End Using

        ' SetCurrentRecordEnum.None refreshes the collection without choosing a current record
        ' after the reload.
        Me.RefreshCollectionList(SetCurrentRecordEnum.None)

        Return New ServerReplyContext

    End Function


    ''' <summary>
    '''   Load the complete list as a lookup list filtered by ContactID
    ''' </summary>
    ''' <param name="ContactID">Fk to ContactID</param>
    ''' <param name="ClearList">Clear the list before reload</param>
    ''' <returns>ServerReplyContext Object</returns>
    Public Async Function GetLookupByContactIDAsync(ContactID As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Unlike GetLookupListAsync, this loader does not call RefreshCollectionList once loading
        ' ends.
        If ClearList = True Then Me.VmList.Clear()

        Using ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

            Dim response = Await ds.HolidayAllowanceLookupByContactIDAsync(ContactID)

            If response.Success = False Then
                Return response.ToServerReplyContext
            End If

            For Each lookupModel As Models.LKHolidayAllowanceModel In response.ModelList
                ' When appending (ClearList False), a lookup whose HolidayAllowance key already
                ' exists in VmList is skipped to avoid duplicates. When ClearList is True the list
                ' was just emptied, so every returned lookup is added.
                If ClearList = True OrElse Me.VmList.Any(Function(x) x.HolidayAllowance = lookupModel.HolidayAllowance) = False Then
                    Await (New HolidayAllowanceViewModel(Me, True, Nothing, New LKHolidayAllowanceViewModel With {.LKHolidayAllowanceModel = lookupModel}, False)).InitialiseDataloadAsync()
                End If
            Next
        End Using
        Return New ServerReplyContext

    End Function

    '''<summary>
    ''' Load a single HolidayAllowance Item into the collection, no data tree
    '''</summary>
    '''<param name="ID">Unique identifier for the record</param>
    '''<returns>ServerReplyContext Object</returns>
    Public Async Function GetItemAsync(ID As System.Guid) As Task(Of ServerReplyContext)

        Dim ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

        ' On failure the proxy reply is returned as is, and the current list is left untouched.
        Dim response = Await ds.GetHolidayAllowanceModelAsync(ID)

        'Reply with any errors
        If response.Success = False Then
            Return response
        End If

        ' The list is cleared only when a model actually came back, so a successful reply with no
        ' model keeps the existing items.
        If response.Model Is Nothing = False Then
            ''Clear the list first!!!
            Me.VmList.Clear()

            Await (New HolidayAllowanceViewModel(Me, True, response.Model, Nothing, False)).InitialiseDataloadAsync

            ' Load lookups
            If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

            ' Both property names are raised so bindings to the full list and to the filtered list
            ' each refresh.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return response

    End Function

    '''<summary>
    ''' GetListAsync, loads a page of HolidayAllowanceModels into the collection, NO relational data is populated
    '''</summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim serverReply As ServerModelListReplyContext(Of Models.HolidayAllowanceModel)
        Using ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

            serverReply = Await ds.GetHolidayAllowanceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset = 0 is passed as ClearList, so the first page replaces the list and later
            ' pages append. For example, Offset 0 with Take 50 clears and loads rows 1–50, then
            ' Offset 50 adds rows 51–100.
            Await Me.LoadListAsync(serverReply, Offset = 0)

            Return serverReply.ToServerReplyContext

        End Using

    End Function

    '''<summary>
    ''' GetItemsByContactIDAsync
    '''</summary>
    Public Async Function GetItemsByContactIDAsync(ContactID As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.HolidayAllowanceModel))

        Dim serverReply As ServerModelListReplyContext(Of Models.HolidayAllowanceModel)
        Dim ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)
        serverReply = Await ds.GetHolidayAllowanceModelListByContactIDAsync(ContactID)

        ' ClearList defaults to False here, so by default the contact's records are added to
        ' whatever the list already holds.
        Await Me.LoadListAsync(serverReply, ClearList)

        ' Load lookups
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        Return serverReply

    End Function

    '''<summary>
    ''' LoadListAsync
    '''</summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.HolidayAllowanceModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply changes nothing and raises no notifications; callers see the error only
        ' through the reply they pass in or receive.
        If ServerReply.Success = True Then

            If ClearList = True Then Me.VmList.Clear()
            For Each item In ServerReply.ModelList
                Await (New HolidayAllowanceViewModel(Me, True, item, Nothing, False)).InitialiseDataloadAsync
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

    End Function


    ''' <summary>
    ''' LoadDependantListAsync
    ''' This function should be called to refresh a dependant collection of viewModels
    ''' which have loaded aside from their parent
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.HolidayAllowanceModel)) As Task

        Dim viewModel As HolidayAllowanceViewModel
        For Each model As Models.HolidayAllowanceModel In ItemList

            ' Load a new HolidayAllowanceViewModel
            viewModel = Me.VmList.Where(Function(x) x.HolidayAllowance = model.HolidayAllowance).FirstOrDefault
            If viewModel Is Nothing = True Then
                viewModel = New HolidayAllowanceViewModel(Me, True, model, Nothing, False)
            Else
                viewModel.ItemModel = model
            End If

            Await viewModel.InitialiseDataloadAsync
            Await viewModel.GetLinkedTablesAsync

        Next

    End Function


    ''' <summary>
    ''' UpdateListAsync
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        ' The action is held in a local that the filtering lambdas below use, so every stage
        ' selects items by the same rule.
        Dim thisAction = ObjectStateAction
        Dim errorReply As New ServerReplyContext

        Dim ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

        Dim lookupUpdateList As New List(Of Models.HolidayAllowanceModel)
        Dim delList As New List(Of System.Guid)

        ' Run any code which should be run before the update process has begun at collection level
        Dim viewModel As HolidayAllowanceViewModel
        ' The first pass runs the before-process hook on every item, changed or not. The first
        ' failure aborts before anything reaches the server.
        For Each viewModel In Me.VmList
            errorReply = Await viewModel.BeforeUpdateProcessUserCodeAsync
            If errorReply.Success = False Then
                Return errorReply
            End If
        Next

        ' Run any code which should be run before update at collection level
        For Each viewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(thisAction))
            errorReply = Await viewModel.BeforeUpdateUserCodeAsync
            If errorReply.Success = False Then
                Return errorReply
            End If
        Next

        ' Update / Insert first
        Dim newList As List(Of Models.HolidayAllowanceModel) = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(thisAction)).Select(Function(HolidayAllowanceViewModel) HolidayAllowanceViewModel.ItemModel).ToList
        If newList.Count > 0 Then
            errorReply = Await ds.UpdateHolidayAllowanceModelListAsync(newList)
            If errorReply.Success = False Then
                Return errorReply
            End If

            ' Update the model property for each lookupViewModel
            If errorReply.Success = True Then
                Dim lookupModelReply As ServerLKModelReplyContext(Of Models.LKHolidayAllowanceModel)
                ' First set the new Model Property
                For Each viewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    lookupModelReply = Await ds.HolidayAllowanceLookupItemAsync(viewModel.HolidayAllowance)
                    If lookupModelReply.Success = True AndAlso viewModel.LKHolidayAllowanceViewModel IsNot Nothing AndAlso lookupModelReply.Model IsNot Nothing Then
                        viewModel.LKHolidayAllowanceViewModel.LKHolidayAllowanceModel = lookupModelReply.Model
                    End If
                Next
            Else
                Return errorReply
            End If

            ' Update lookup lists by syncing serverside
            For Each viewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(thisAction))
                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync. Added or modified items contribute a fresh model holding the four copied
                ' fields, and deleted items contribute just their key.
                If viewModel.LKHolidayAllowanceViewModel IsNot Nothing AndAlso viewModel.LKHolidayAllowanceViewModel.ModifyProperties = True Then
                    If viewModel.ItemModel.IsAddedOrModified Then
                        Dim lookupModel As New Models.HolidayAllowanceModel

                        lookupModel.HolidayAllowance = viewModel.HolidayAllowance
                        lookupModel.ContactID = viewModel.ContactID
                        lookupModel.AllowanceYear = viewModel.AllowanceYear
                        lookupModel.AllowanceDays = viewModel.AllowanceDays

                        lookupUpdateList.Add(lookupModel)
                    ElseIf viewModel.ItemModelBase.IsDeleted Then
                        delList.Add(viewModel.HolidayAllowance)
                    End If
                End If
            Next
            If lookupUpdateList.Count > 0 Then
                ' Sync updates are sent only when at least one lookup model was collected; a
                ' failure stops the save before deletions are synced.
                errorReply = Await ds.UpdateHolidayAllowanceListToSyncAsync(True, lookupUpdateList)
                If errorReply.Success = False Then
                    Return errorReply
                End If
            End If

            '' Remove records which need to sync!
            If delList.Count > 0 Then
                ' Keys of deleted items are synced in one call, after the updates.
                errorReply = Await ds.DeleteHolidayAllowanceListToSyncAsync(True, delList)
                If errorReply.Success = False Then
                    Return errorReply
                End If
            End If

            Dim ItemViewModel As HolidayAllowanceViewModel
            ' The after-update hook runs for items the save marked as added, modified or deleted,
            ' and the first failure returns immediately.
            For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' Run any code which should be run after the update process has completed
                errorReply = Await ItemViewModel.AfterUpdateUserCodeAsync
                If errorReply.Success = False Then
                    Return errorReply
                End If

            Next

            'we need to update the root viewmodels update progress
            If Me.RootViewModel IsNot Nothing Then
                ' The root's progress advances once per collection save, not once per item.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If


        ' Run any code which should be run after the update process has finished
        Dim itemVm As HolidayAllowanceViewModel
        For Each itemVm In Me.VmList

            ' The after-process hook runs for every item. On failure, that item's Modified flag is
            ' cleared before the error is returned, so later items are not processed.
            errorReply = Await itemVm.AfterUpdateProcessUserCodeAsync
            If errorReply.Success = False Then
                itemVm.Modified = False
                Return errorReply
            End If

        Next

        Dim HolidayAllowanceViewModelX As HolidayAllowanceViewModel
        ' ToList snapshots the matching items, because deleted items are removed from VmList
        ' inside this loop and the live sequence would otherwise change under the enumeration.
        For Each HolidayAllowanceViewModelX In Me.VmList _
                                .Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(thisAction)).ToList

            HolidayAllowanceViewModelX.ItemModel.AcceptAllChanges()
            ' After AcceptAllChanges, an item whose state is still Deleted is dropped from the
            ' collection; other items stay with their changes accepted.
            If HolidayAllowanceViewModelX.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(HolidayAllowanceViewModelX)
            End If

        Next

        ' The reply is the last one assigned. With an empty list and no updates, that is the
        ' ServerReplyContext created at the start.
        Return errorReply

    End Function


    '''<summary>
    ''' After populating the list collection, load any lookups used by this collection
    '''</summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Load any required lookup data
        ' ----------------------------------------------------------------

        Return Await Task.FromResult(True)

    End Function


    ''' <summary>
    '''   GetLookupItemAsync
    ''' </summary>
    ''' <param name = "ID"></param>
    ''' <returns>ServerObjectReplyContext(Of HolidayAllowanceViewModel)</returns>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of ServerObjectReplyContext(Of HolidayAllowanceViewModel))

        Dim serverReply As New ServerObjectReplyContext(Of HolidayAllowanceViewModel)

        Using ds As New Tortenix.Xperios.DataProxy.HolidayAllowanceProxy(Me.UseMaster, False)

            ' A failed lookup fetch has its error context copied into the typed reply, and no view
            ' model is created.
            Dim response = Await ds.HolidayAllowanceLookupItemAsync(ID)
            If response.Success = False Then

                serverReply.SetError(response.ErrorContext, "")
                Return serverReply

            End If

            ' The view model holds only lookup data, because the full model is passed as Nothing.
            Dim viewModel = New HolidayAllowanceViewModel(Me, True, Nothing, New LKHolidayAllowanceViewModel With {.LKHolidayAllowanceModel = response.Model}, False)
            Await viewModel.InitialiseDataloadAsync

            serverReply.ReplyObject = viewModel
            ' The loaded item is made the collection's current item as well as being returned in
            ' ReplyObject.
            Await Me.SetCurrentListItemAsync(viewModel)

        End Using

        Return serverReply

    End Function

End Class
