' Loads, holds and saves leave request view models for one screen, either as light lookup rows
' built from lookup models or as full rows built from complete models, all fetched through
' LeaveRequestProxy. Each row is built with this collection as its owner and then initialised;
' this code does not add rows to VmList itself. The non-working-time lookup list is either owned
' here and filled by LoadLookupsAsync, or read by name from the parent when IsDependancyViewModel
' is True. UpdateListAsync runs a fixed order: pre-update hooks, a batch save, lookup refresh,
' child sync saves and deletes, post-update hooks, then change acceptance and removal of deleted
' rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.XPath

''' <summary>
''' Rows are reached through the inherited VmList; the lookup and update methods below filter it by
''' each row's ItemModelBase state.
''' </summary>
Public Class LeaveRequestViewModelCollection
    Inherits ListBaseViewModelCollection(Of LeaveRequestViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Construct the LeaveRequest collection
    ''' </summary>
    ''' <param name="RootViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    ''' <param name="IsDependancyViewModel">This viewmodel is for containment and does not own the lookups</param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        ' Runs last so that initialisation sees the root, the parent, the dependency flag and
        ' ComplexViewModel already set.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Label Functions"

    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Approved_ColLabel() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel by reference and returns True when a data dictionary
            ' label exists for the column; only then is that label used.
            If Me.UserGetLabelDsc("Approved", strLabel) Then Return strLabel
            ' Fallback path: the same column key goes to the language lookup, with the English
            ' text as its second argument, so both sources are keyed by one name.
            Return XperiosLanguage.GetLanguageString("Approved", "Approved")
        End Get
    End Property


    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property LeaveRequest_ColLabel() As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("LeaveRequest", strLabel) Then Return strLabel
            ' Same two-step label lookup as Approved_ColLabel, keyed on "LeaveRequest".
            Return XperiosLanguage.GetLanguageString("LeaveRequest", "Leave Request")
        End Get
    End Property


    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property NonWorkingTime_ColLabel() As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("NonWorkingTime", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
        End Get
    End Property


    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RequestDate_ColLabel() As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("RequestDate", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
        End Get
    End Property


    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ResponseBy_ColLabel() As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResponseBy", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResponseBy", "Response By")
        End Get
    End Property


    ''' <summary>
    ''' Gets the data dictionary description for the column label
    ''' if one hasn't been specified then it will return the supplied
    ''' English language alternative
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ResponseDate_ColLabel() As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ResponseDate", strLabel) Then Return strLabel
            Return XperiosLanguage.GetLanguageString("ResponseDate", "Response Date")
        End Get
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' increment update stages if required
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' With no root view model there is no stage counter to change, so the call does nothing.
        If Not RootViewModel Is Nothing Then
            ' The Count is used as a Boolean, so any non-zero count is True; three changed rows
            ' still add only one stage, and zero changed rows add none.
            If (Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count() Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub


#End Region

#Region "Fields"

    ''' <summary>
    ''' Backing store for NonWorkingTimeLK; it is read only when this collection owns its lookups.
    ''' </summary>
    Private m_NonWorkingTimeLK As List(Of LKNonWorkingTimeViewModel)

#End Region

#Region "Lookups"
    Public Property NonWorkingTimeLK() As List(Of LKNonWorkingTimeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                ' In dependency mode the list comes from the parent by property name, and a value
                ' assigned through the setter below is not read back.
                Return Me.ParentViewModel.GetValue(Of List(Of LKNonWorkingTimeViewModel))("NonWorkingTimeLK")
            Else
                Return Me.m_NonWorkingTimeLK
            End If
        End Get
        Set(value As List(Of LKNonWorkingTimeViewModel))
            Me.m_NonWorkingTimeLK = value
        End Set
    End Property


    Public ReadOnly Property AvailableNonWorkingTimeLK() As List(Of LKNonWorkingTimeViewModel)
        Get

            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKNonWorkingTimeViewModel))("AvailableNonWorkingTimeLK")
            Else
                ' Passes the column name and the full lookup list to the inherited FilterLookup;
                ' with lookups not yet loaded the list passed is whatever the field holds.
                Return FilterLookup(Of LKNonWorkingTimeViewModel)("NonWorkingTime", Me.NonWorkingTimeLK)
            End If
        End Get
    End Property
#End Region

#Region "Load and Create"
    ''' <summary>
    '''   gets a lookup list item
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of Core.ServerObjectReplyContext(Of LeaveRequestViewModel))
        ' Starts as an empty reply; on a failed lookup only the error context is copied in and
        ' ReplyObject stays unset.
        Dim lrcReply As New Core.ServerObjectReplyContext(Of LeaveRequestViewModel)()

        Using proxy As LeaveRequestProxy = New LeaveRequestProxy(UseMaster, False)
            Dim lkLeaveRequestReply As Core.ServerLKModelReplyContext(Of Models.LKLeaveRequestModel) = Await proxy.LeaveRequestLookupItemAsync(ID)
            If Not lkLeaveRequestReply.Success Then
                lrcReply.SetError(lkLeaveRequestReply.ErrorContext, "")
                Return lrcReply
            End If

            ' Built from the lookup model only, with Nothing for the full model, so the row
            ' carries just lookup data.
            Dim vm As LeaveRequestViewModel = New LeaveRequestViewModel(Me, True, Nothing, New LKLeaveRequestViewModel() With {.LKLeaveRequestModel = lkLeaveRequestReply.Model}, False)
            Await vm.InitialiseDataloadAsync()
            lrcReply.ReplyObject = vm
            ' The new row also becomes the current list item after initialisation.
            Await SetCurrentListItemAsync(vm)
        End Using
        Return lrcReply
    End Function


    ''' <summary>
    '''   gets a lookup list for items
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)
        If ClearList Then
            ' Clearing happens before the server call, so a failed fetch leaves the list empty;
            ' with ClearList False rows are appended with no duplicate check.
            Me.VmList.Clear()
        End If


        Using proxy As LeaveRequestProxy = New LeaveRequestProxy(UseMaster, False)
            Dim reply As Core.ServerLKModelListReplyContext(Of Models.LKLeaveRequestModel) = _
                Await proxy.LeaveRequestLookupAsync(Predicate)

            If Not reply.Success Then
                ' The proxy reply is converted and returned as is, so the caller sees the server
                ' error.
                Return reply.ToServerReplyContext()
            End If

            For Each modelItem As Models.LKLeaveRequestModel In reply.ModelList
                Dim vm As LeaveRequestViewModel = New LeaveRequestViewModel(Me, True, Nothing, New LKLeaveRequestViewModel() With {.LKLeaveRequestModel = modelItem}, False)
                Await vm.InitialiseDataloadAsync()
            Next
        End Using
        ' Marks the last row as current after loading, and a fresh reply is returned instead of
        ' the proxy's.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToEndOfList)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    '''   gets a lookup list for LeaveRequest records by NonWorkingTime
    ''' </summary>
    Public Async Function GetLookupByNonWorkingTimeAsync(NonWorkingTime As System.Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using proxy As LeaveRequestProxy = New LeaveRequestProxy(UseMaster, False)
            Dim replyProxy As Core.ServerLKModelListReplyContext(Of Models.LKLeaveRequestModel) = _
                Await proxy.LeaveRequestLookupByNonWorkingTimeAsync(NonWorkingTime)

            If Not replyProxy.Success Then
                Return replyProxy.ToServerReplyContext()
            End If

            For Each modelItem As Models.LKLeaveRequestModel In replyProxy.ModelList
                ' When the list was just cleared no check is needed; otherwise rows whose
                ' LeaveRequest key is already present are skipped. Example: the list holds A and
                ' B, the server returns B and C, and only C is built.
                If ClearList OrElse Not VmList.Any(Function(x) x.LeaveRequest = modelItem.LeaveRequest) Then
                    Dim vm As LeaveRequestViewModel = New LeaveRequestViewModel(Me, True, Nothing, New LKLeaveRequestViewModel() With {.LKLeaveRequestModel = modelItem}, False)
                    Await vm.InitialiseDataloadAsync()
                End If

            Next
        End Using
        ' Unlike GetLookupListAsync, no RefreshCollectionList call is made here, so the current
        ' record is not moved.
        Return New Core.ServerReplyContext()
    End Function

    ''' <summary>
    '''    gets a richly populated LeaveRequest item
    ''' </summary>
    Public Async Function GetItemAsync(ID As System.Guid) As Task(Of Core.ServerReplyContext)
        Dim reply As Core.ServerModelReplyContext(Of Models.LeaveRequestModel) = Nothing
        ' The fetch happens before any clearing, so a failed call or a missing model leaves the
        ' existing rows in place.
        reply = Await (New LeaveRequestProxy(UseMaster, False)).GetLeaveRequestModelAsync(ID)

        If Not reply.Success OrElse reply.Model Is Nothing Then
            Return reply
        End If

        ' A successful single fetch replaces the whole list with this one item.
        Me.VmList.Clear()

        Dim newVm As LeaveRequestViewModel = New LeaveRequestViewModel(Me, True, reply.Model, Nothing, False)
        Await newVm.InitialiseDataloadAsync()

        If Not Me.IsDependancyViewModel Then
            ' Only the owning collection loads lookups; since LoadLookupsAsync returns True on
            ' every path, LookupsLoaded ends up True here.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' Both the raw and filtered lists are announced so bindings to either refresh.
        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")
        Return reply
    End Function

    ''' <summary>
    '''   gets a list of items
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim reply As Core.ServerModelListReplyContext(Of Models.LeaveRequestModel)
        Using proxy As LeaveRequestProxy = New LeaveRequestProxy(UseMaster, False)
            ' IncludeArchive is read from XperiosViewModel, so every page uses the same archive
            ' setting; Offset and Take select the page.
            reply = Await proxy.GetLeaveRequestModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page clears the list. Example: Offset 0 with Take 50 replaces the
            ' rows, then Offset 50 appends the next 50.
            Await LoadListAsync(reply, Offset = 0)
            ' Returned whether or not the fetch succeeded; LoadListAsync does nothing on failure.
            Return reply.ToServerReplyContext()
        End Using
    End Function

    ''' <summary>
    '''   gets a list of items by NonWorkingTime
    ''' </summary>
    Public Async Function GetItemsByNonWorkingTimeAsync(NonWorkingTime As System.Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.LeaveRequestModel))
        Dim reply As Core.ServerModelListReplyContext(Of Models.LeaveRequestModel)

        ' ClearList defaults to False here, so by default rows are appended, unlike the lookup
        ' loaders, which clear by default.
        reply = Await (New LeaveRequestProxy(UseMaster, False)).GetLeaveRequestModelListByNonWorkingTimeAsync(NonWorkingTime)

        Await LoadListAsync(reply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return reply
    End Function

    ''' <summary>
    '''   load the list description
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of Models.LeaveRequestModel), Optional ClearList As Boolean = True) As Task
        ' On failure the list is left untouched and no change notifications are raised.
        If ServerReply.Success Then
            If ClearList Then Me.VmList.Clear()
            For Each modelItem As Models.LeaveRequestModel In ServerReply.ModelList
                Dim vm As LeaveRequestViewModel = New LeaveRequestViewModel(Me, True, modelItem, Nothing, False)
                Await vm.InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges by LeaveRequest key: a matching row gets the new model in place, otherwise a new row
    ''' is built; rows missing from ItemList are kept.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.LeaveRequestModel)) As Task
        For Each modelItem As Models.LeaveRequestModel In ItemList
            Dim vmLeaveRequest As LeaveRequestViewModel = Me.VmList.Where(Function(x) x.LeaveRequest = modelItem.LeaveRequest).FirstOrDefault()
            If vmLeaveRequest Is Nothing Then
                vmLeaveRequest = New LeaveRequestViewModel(Me, True, modelItem, Nothing, False)
            Else
                vmLeaveRequest.ItemModel = modelItem
            End If
            ' Both new and reused rows are re-initialised and then load their linked tables, so a
            ' reused row reflects the replaced model.
            Await vmLeaveRequest.InitialiseDataloadAsync()
            Await vmLeaveRequest.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#Region "Lookups"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' The guard makes repeat calls free after the first; in dependency mode only the flag is
        ' set, since the parent supplies the lists.
        If Not Me.LookupsLoaded Then
            If Not Me.IsDependancyViewModel Then
                ' An empty predicate is passed, so the request is not narrowed by any filter text.
                Dim nonWorkingTimeReply As Core.ServerLKModelListReplyContext(Of Models.LKNonWorkingTimeModel) = Await (New NonWorkingTimeProxy(Me.UseMaster, False)).NonWorkingTimeLookupAsync("")

                Dim listNonWorkingTimeViewModels = New List(Of LKNonWorkingTimeViewModel)()
                If nonWorkingTimeReply.Success Then
                    For Each lookupModel As Models.LKNonWorkingTimeModel In nonWorkingTimeReply.ModelList
                        listNonWorkingTimeViewModels.Add(New LKNonWorkingTimeViewModel() With {.LKNonWorkingTimeModel = lookupModel})
                    Next
                    Me.NonWorkingTimeLK = listNonWorkingTimeViewModels
                Else
                    ' On failure an empty list is stored instead of Nothing, so
                    ' AvailableNonWorkingTimeLK and bindings always get a list.
                    Me.NonWorkingTimeLK = New List(Of LKNonWorkingTimeViewModel)()
                End If
                ' AvailableNonWorkingTimeLK is derived from NonWorkingTimeLK through FilterLookup,
                ' so it must be re-announced when the source list changes.
                Me.RaisePropertyChanged("AvailableNonWorkingTimeLK")
                Me.RaisePropertyChanged("NonWorkingTime_DisplayName")
            End If
            Me.LookupsLoaded = True
        End If
        ' True is returned even when the lookup request failed.
        Return True
    End Function

#End Region

#Region "Updates"

    ''' <summary>
    ''' ObjectStateAction is a flag set, by default update, insert and delete together; every filter
    ''' below passes it to IsUpdateRequired, so narrowing it narrows the rows saved and accepted.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Update Or ObjectStateActionEnum.Insert Or ObjectStateActionEnum.Delete) As Task(Of ServerReplyContext)
        'Call before user code
        Dim replyContext As Core.ServerReplyContext = New ServerReplyContext()
        Dim proxy As LeaveRequestProxy = New LeaveRequestProxy(Me.UseMaster, False)

        'variables for dependant children updates
        Dim listLeaveRequestModels As List(Of Models.LeaveRequestModel) = New List(Of Models.LeaveRequestModel)()
        Dim listLeaveRequestDeleted As List(Of Guid) = New List(Of Guid)()

        For Each VM As LeaveRequestViewModel In Me.VmList
            ' Runs for every row, changed or not; the first failure stops the update before any
            ' server call.
            replyContext = Await VM.BeforeUpdateProcessUserCodeAsync()
            If Not replyContext.Success Then
                Return replyContext
            End If
        Next

        For Each VM As LeaveRequestViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only rows that need saving for the chosen actions run this hook, again stopping at
            ' the first failure.
            replyContext = Await VM.BeforeUpdateUserCodeAsync()
            If Not replyContext.Success Then
                Return replyContext
            End If
        Next

        'Update the parent
        Dim listModels As List(Of Models.LeaveRequestModel) = Me.VmList.Where(Function(LeaveRequestViewModel) Not LeaveRequestViewModel.ItemModelBase Is Nothing AndAlso LeaveRequestViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(LeaveRequestViewModel) LeaveRequestViewModel.ItemModel).ToList()
        ' With nothing to save the server is not called, and control goes straight to the
        ' post-process hooks and the acceptance loop.
        If listModels.Count > 0 Then
            replyContext = Await proxy.UpdateLeaveRequestModelListAsync(listModels)
            If (Not replyContext.Success) Then
                Return replyContext
            End If

            If replyContext.Success Then
                For Each vmLeaveRequest As LeaveRequestViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' After a save each added or modified row re-reads its lookup record by key,
                    ' so lookup display data matches what was stored; it is replaced only when the
                    ' row already has a lookup view model and the reply carries a model.
                    Dim lkLeaveRequestReply As Core.ServerLKModelReplyContext(Of Models.LKLeaveRequestModel) = Await proxy.LeaveRequestLookupItemAsync(vmLeaveRequest.LeaveRequest)
                    If lkLeaveRequestReply.Success AndAlso Not vmLeaveRequest.LKLeaveRequestViewModel Is Nothing Then
                        If Not lkLeaveRequestReply.Model Is Nothing Then
                            vmLeaveRequest.LKLeaveRequestViewModel.LKLeaveRequestModel = lkLeaveRequestReply.Model
                        End If
                    End If
                Next
            Else
                Return replyContext
            End If

            For Each vmLeaveRequest As LeaveRequestViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Child sync lists are built only for rows whose lookup view model has
                ' ModifyProperties set; other changed rows are saved by the batch call alone.
                If Not vmLeaveRequest.LKLeaveRequestViewModel Is Nothing AndAlso vmLeaveRequest.LKLeaveRequestViewModel.ModifyProperties Then
                    If vmLeaveRequest.ItemModel.IsAddedOrModified() Then
                        ' A fresh model copying the six row values is sent, not the row's own
                        ' ItemModel.
                        Dim newLeaveRequestModel As LeaveRequestModel = New Models.LeaveRequestModel()

                        newLeaveRequestModel.LeaveRequest = vmLeaveRequest.LeaveRequest
                        newLeaveRequestModel.NonWorkingTime = vmLeaveRequest.NonWorkingTime
                        newLeaveRequestModel.RequestDate = vmLeaveRequest.RequestDate
                        newLeaveRequestModel.Approved = vmLeaveRequest.Approved
                        newLeaveRequestModel.ResponseDate = vmLeaveRequest.ResponseDate
                        newLeaveRequestModel.ResponseBy = vmLeaveRequest.ResponseBy

                        listLeaveRequestModels.Add(newLeaveRequestModel)
                    ElseIf vmLeaveRequest.ItemModelBase.IsDeleted() Then
                        ' Deleted rows are sent by key only.
                        listLeaveRequestDeleted.Add(vmLeaveRequest.LeaveRequest)
                    End If

                End If
            Next

            'Update the children
            If listLeaveRequestModels.Count > 0 Then
                ' Inserts and updates go first, then deletes, and a failure in either stops the
                ' rest, including all after-update hooks.
                replyContext = Await proxy.UpdateLeaveRequestListToSyncAsync(True, listLeaveRequestModels)
                If (Not replyContext.Success) Then
                    Return replyContext
                End If
            End If

            If listLeaveRequestDeleted.Count > 0 Then
                replyContext = Await proxy.DeleteLeaveRequestListToSyncAsync(True, listLeaveRequestDeleted)
                If (Not replyContext.Success) Then
                    Return replyContext
                End If
            End If

            ' Uses the post-save state flags, so only rows the save added, modified or deleted run
            ' this hook.
            For Each VM As LeaveRequestViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                replyContext = Await VM.AfterUpdateUserCodeAsync()
                If Not replyContext.Success Then
                    Return replyContext
                End If
            Next

            If Me.RootViewModel IsNot Nothing Then
                ' Adds one per call that saved at least one model, just as IncrementUpdateStages
                ' adds one per call whatever the row count.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each VM As LeaveRequestViewModel In Me.VmList
            replyContext = Await VM.AfterUpdateProcessUserCodeAsync()
            If Not replyContext.Success Then
                ' On failure this row's Modified flag is cleared before returning; rows before it
                ' have already run their hook.
                VM.Modified = False
                Return replyContext
            End If
        Next

        ' ToList takes a snapshot because the loop removes rows from VmList, and changing the list
        ' while enumerating the query directly would throw.
        For Each VM As LeaveRequestViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            VM.ItemModel.AcceptAllChanges()
            ' A row whose state still reads Deleted after AcceptAllChanges is dropped from the
            ' list.
            If VM.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(VM)
            End If
        Next

        ' Holds the last post-process hook reply, or the initial empty reply when the list has no
        ' rows.
        Return replyContext
    End Function
#End Region

End Class
