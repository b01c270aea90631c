' Keeps the list of report period view models for a screen and moves them between the
' ReportPeriodProxy service and the UI. The load methods fetch either lookup records, wrapped in
' an LKReportPeriodViewModel, or full ReportPeriodModel records, and build a ReportPeriodViewModel
' for each with this collection as its parent. They then raise list change notifications or
' refresh the collection. UpdateListAsync runs the save sequence: user hooks, one batch update, a
' lookup refresh, a sync push for items flagged ModifyProperties, more hooks, and finally
' accepting changes and dropping deleted rows. The column captions, the toolbar refresh and the
' edit visibility link the collection to its root view model, which must be a
' ServiceTypeViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class ReportPeriodViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportPeriodViewModel)

#Region "Class Variables"
#End Region 'Class Variables

#Region "ReportPeriodViewModelCollection Constructor"
    ''' <summary>
    ''' IsDependancyViewModel defaults to True, and while it is True the single-item and
    ''' by-service-type loads skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        MyBase.ComplexViewModel = False

        ' Runs only after the root, parent and dependency flag have been assigned.
        Me.InitialiseViewModel()
    End Sub
#End Region 'ReportPeriodViewModelCollection Constructor

#Region "Properties"
#Region "Column Labels"
''' <summary>
''' Each caption property first tries a user-defined label and falls back to the language string,
''' whose second argument is the default text.
''' </summary>
Public ReadOnly Property Archive_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        ' UserGetLabelDsc fills _labelDsc through its ByRef argument and returns False when no
        ' user label exists.
        If Not MyBase.UserGetLabelDsc("Archive", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property AttendanceFromDate_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("AttendanceFromDate", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("AttendanceFromDate", "Attendance From Date")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property AttendanceToDate_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("AttendanceToDate", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("AttendanceToDate", "Attendance To Date")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property FromDate_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("FromDate", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property OpenPublish_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("OpenPublish", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("OpenPublish", "Open Publish")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property OpenReporting_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("OpenReporting", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("OpenReporting", "Open Reporting")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property ReportPeriod_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("ReportPeriod", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property ReportPeriodDsc_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("ReportPeriodDsc", _labelDsc) Then
            ' Uses the same default text as ReportPeriod_ColLabel, so both columns read "Report
            ' Period" unless a user label or translation differs.
            _labelDsc = XperiosLanguage.GetLanguageString("ReportPeriodDsc", "Report Period")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property ServiceType_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("ServiceType", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End If
        Return _labelDsc
    End Get
End Property

Public ReadOnly Property ToDate_ColLabel As String
    Get
        Dim _labelDsc As String = ""

        If Not MyBase.UserGetLabelDsc("ToDate", _labelDsc) Then
            _labelDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
        End If
        Return _labelDsc
    End Get
End Property
#End Region 'Column Labels

    ''' <summary>
    ''' Counts one update stage for the whole collection, not one per changed item.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Me.RootViewModel Is Nothing Then Exit Sub

        ' The Count is converted to Boolean, so any nonzero count is True: with three changed rows
        ' UpdateStages still rises by exactly 1, and with none it stays the same.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then Me.RootViewModel.UpdateStages += 1

    End Sub

    ''' <summary>
    ''' Requires RootViewModel to be a ServiceTypeViewModel, because the CType cast fails for any
    ''' other type. True only when that root allows edit mode and a current item is selected.
    ''' </summary>
    Public ReadOnly Property EditItem_Visible() As Boolean
        Get
            If CType(Me.RootViewModel, ServiceTypeViewModel).EditModeVisible AndAlso
                Me.CurrentListViewModel IsNot Nothing Then Return True
            Return False
        End Get
    End Property

#End Region 'Properties

    Public Overrides Function GetFilteredList() As IEnumerable(Of ReportPeriodViewModel)

        ' Ascending by FromDate. OrderBy is stable, so rows with equal FromDate keep their VmList
        ' order.
        Return Me.VmList.OrderBy(Function(x) x.FromDate)

    End Function

    Public Overrides Async Function CurrentListViewModelChangedAsync(ByVal Value As ReportPeriodViewModel) As System.Threading.Tasks.Task(Of Boolean)

        ' Re-raised here because EditItem_Visible depends on CurrentListViewModel, and bindings
        ' would otherwise keep the old value.
        Me.RaisePropertyChanged("EditItem_Visible")
        Me.ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function


    ''' <summary>
    ''' Loads one lookup record by ID, wraps it as a lookup-only view model with no ItemModel, and
    ''' makes it the current item. On failure the server's error goes into the reply and ReplyObject
    ''' stays unset.
    ''' </summary>
    Public Shadows Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportPeriodViewModel))


        Dim ServObjRep As New ServerObjectReplyContext(Of ReportPeriodViewModel)()

        Using ReportPeriodProxy As New DataProxy.ReportPeriodProxy(Me.UseMaster)

            Dim SvcRep = Await ReportPeriodProxy.ReportPeriodLookupItemAsync(ID)
            If SvcRep.Success Then
                Dim viewModel = New ReportPeriodViewModel(Me, True, Nothing, New LKReportPeriodViewModel With {.LKReportPeriodModel = SvcRep.Model})
                Await viewModel.InitialiseDataloadAsync

                ServObjRep.ReplyObject = viewModel
                Await Me.SetCurrentListItemAsync(viewModel)
            Else
                ServObjRep.SetError(SvcRep.ErrorContext)

            End If

        End Using
        Return ServObjRep
    End Function

    ''' <summary>
    ''' The list is cleared before the server call, so with ClearList True a failed call leaves the
    ''' list empty and returns the server's error.
    ''' </summary>
    Public Overloads Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim SvcRepModel As ServerReplyContext

        If ClearList Then VmList.Clear()

        Using Proxy As New DataProxy.ReportPeriodProxy(Me.UseMaster)

            Dim SvcRep = Await Proxy.ReportPeriodLookupAsync(Predicate)
            If Not SvcRep.Success Then
                SvcRepModel = SvcRep.ToServerReplyContext()
                Return SvcRepModel
            End If

            ' Each record becomes a lookup-only view model with this collection as parent.
            For Each LKTempModel In SvcRep.ModelList
                Dim VM As New ReportPeriodViewModel(Me, True, Nothing, New LKReportPeriodViewModel With {.LKReportPeriodModel = LKTempModel})
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        ' Runs only on success, and keeps the current record selection after the reload.
        Me.RefreshCollectionList(SetCurrentRecordEnum.CurrentRecord)
        SvcRepModel = New ServerReplyContext()

        Return SvcRepModel

    End Function

    ''' <summary>
    ''' Same as GetLookupListAsync but filtered by service type, and it does not call
    ''' RefreshCollectionList afterwards.
    ''' </summary>
    Public Overloads Async Function GetLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim SvcRepModel As ServerReplyContext

        If ClearList Then VmList.Clear()

        Using Proxy As New DataProxy.ReportPeriodProxy(Me.UseMaster)

            Dim SvcRep = Await Proxy.ReportPeriodLookupByServiceTypeAsync(ServiceType)
            If Not SvcRep.Success Then
                SvcRepModel = SvcRep.ToServerReplyContext()
                Return SvcRepModel
            End If

            For Each LKTempModel In SvcRep.ModelList
                ' When appending, skips IDs already present: if the list holds A and the server
                ' returns A and B, only B is created. After a clear the list is empty, so no check
                ' is needed.
                If Not ClearList Then
                    If VmList.Any(Function(x) x.ReportPeriod = LKTempModel.ReportPeriod) Then Continue For
                End If
                Dim VM As New ReportPeriodViewModel(Me, True, Nothing, New LKReportPeriodViewModel With {.LKReportPeriodModel = LKTempModel})
                Await VM.InitialiseDataloadAsync
            Next

        End Using

        SvcRepModel = New ServerReplyContext()

        Return SvcRepModel

    End Function

    ''' <summary>
    ''' Replaces the list with one fully loaded item. The list is cleared only after a successful,
    ''' non-null fetch, so a failure leaves the existing rows in place.
    ''' </summary>
    Public Shadows Async Function GetItemAsync(ByVal ID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)


        Dim SvcRepModel As ServerReplyContext

        Dim Proxy As New DataProxy.ReportPeriodProxy(UseMaster)

        Dim SvcRepLK = Await Proxy.GetReportPeriodModelAsync(ID)
        If SvcRepLK.Success AndAlso SvcRepLK.Model IsNot Nothing Then

            Me.VmList.Clear
            Dim vm As New ReportPeriodViewModel(Me, True, SvcRepLK.Model, Nothing)
            Await vm.InitialiseDataloadAsync

            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        ' The server reply is returned as is, so a success with a null model reports success while
        ' the list is unchanged.
        SvcRepModel = SvcRepLK

        Return SvcRepModel

    End Function

    ''' <summary>
    ''' Paging load: Offset = 0 is passed as ClearList, so the first page (Offset 0, Take 50)
    ''' replaces the list and the next page (Offset 50) appends to it. IncludeArchive comes from
    ''' XperiosViewModel.
    ''' </summary>
    Public Shadows Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Dim SvcRepModel As ServerReplyContext

        Using Proxy As New DataProxy.ReportPeriodProxy(UseMaster)
            Dim SvcRep = Await Proxy.GetReportPeriodModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(SvcRep, Offset = 0)
            SvcRepModel = SvcRep.ToServerReplyContext
        End Using
        Return SvcRepModel
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so results are appended. LoadListAsync adds every returned
    ''' model without comparing ReportPeriod values, and the raw reply, including any failure, is
    ''' returned to the caller.
    ''' </summary>
    Public Shadows Async Function GetItemsByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = False) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of ReportPeriodModel))

        Dim SvcRep As ServerModelListReplyContext(Of ReportPeriodModel)

        Dim Proxy As New DataProxy.ReportPeriodProxy(UseMaster)

        SvcRep = Await Proxy.GetReportPeriodModelListByServiceTypeAsync(ServiceType)
        Await LoadListAsync(SvcRep, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return SvcRep

    End Function

    ''' <summary>
    ''' On a failed reply it exits before clearing, so the list and its notifications are left
    ''' untouched.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ReportPeriodModel), Optional ClearList As Boolean = True) As System.Threading.Tasks.Task

        If Not ServerReply.Success Then Exit Function
        If ClearList Then VmList.Clear()

        For Each TempModel In ServerReply.ModelList

            ' Full-model view model with no lookup wrapper.
            Dim VM As New ReportPeriodViewModel(Me, True, TempModel)
            Await VM.InitialiseDataloadAsync()
        Next

        RaisePropertyChanged("VmList")
        ' Both the raw and the filtered list are announced, since GetFilteredList derives from
        ' VmList.
        RaisePropertyChanged("VmFilteredList")

    End Function

    ''' <summary>
    ''' Merges the given models into the list by ReportPeriod. A match gets its ItemModel replaced,
    ''' otherwise a new view model is created. Both paths then reload data and linked tables. No
    ''' list change notification is raised here.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ReportPeriodModel)) As System.Threading.Tasks.Task

        Dim viewModel As ReportPeriodViewModel
        For Each Item In ItemList
            ' If several rows share the ID, FirstOrDefault picks the first one.
            viewModel = Me.VmList.Where(Function(x) x.ReportPeriod = Item.ReportPeriod).FirstOrDefault
            If viewModel Is Nothing Then
                viewModel = New ReportPeriodViewModel(Me, True, Item, Nothing, False)
            Else
                viewModel.ItemModel = Item
            End If
            Await viewModel.InitialiseDataloadAsync
            Await viewModel.GetLinkedTablesAsync
        Next
    End Function

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.IsAddedOrModifiedOrDeleted) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim SvcRepModel As ServerReplyContext

        Dim SvcRepReport = New ServerReplyContext()
        Dim Proxy As New DataProxy.ReportPeriodProxy(Me.UseMaster)
        Dim _populatorModelList As New List(Of ReportPeriodModel)
        Dim ReportPeriodToDeleteList As New List(Of Guid)

        ' Stage 1: the process-level hook runs on every row. The first failure returns before
        ' anything is sent to the server.
        For Each VM In VmList
            SvcRepReport = Await VM.BeforeUpdateProcessUserCodeAsync()
            If Not SvcRepReport.Success Then Return SvcRepReport
        Next

        'Only update if Modified
        For Each VM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            SvcRepReport = Await VM.BeforeUpdateUserCodeAsync()
            If Not SvcRepReport.Success Then Return SvcRepReport
        Next

        ' All qualifying models go to the server in one batch. With none, the server stages are
        ' skipped and only the after-process hooks and change acceptance run.
        Dim ReportPeriodList = Me.VmList.Where(Function(ReportPeriodViewModel) ReportPeriodViewModel.ItemModelBase IsNot Nothing AndAlso ReportPeriodViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ReportPeriodViewModel) ReportPeriodViewModel.ItemModel).ToList()
        If ReportPeriodList.Count > 0 Then

            Dim SvcRep = Await Proxy.UpdateReportPeriodModelListAsync(ReportPeriodList)
            SvcRepReport = SvcRep
            If Not SvcRepReport.Success Then Return SvcRepReport

            If SvcRepReport.Success Then
                ' Re-reads each saved row's lookup record by ID. It is replaced only when both the
                ' reply model and the row's existing lookup wrapper are non-null.
                For Each VmReportPeriod In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())

                    Dim SvcRepLK = Await Proxy.ReportPeriodLookupItemAsync(VmReportPeriod.ReportPeriod)
                    If SvcRepLK.Success AndAlso VmReportPeriod.LKReportPeriodViewModel IsNot Nothing AndAlso SvcRepLK.Model IsNot Nothing Then VmReportPeriod.LKReportPeriodViewModel.LKReportPeriodModel = SvcRepLK.Model
                Next
            Else
                Return SvcRepReport
            End If

            For Each VmReportPeriod In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                ' Only rows whose lookup wrapper sets ModifyProperties are pushed to sync. Added
                ' or modified rows send a fresh copy of their ten fields, and deleted rows send
                ' just their ID.
                If VmReportPeriod.LKReportPeriodViewModel IsNot Nothing AndAlso VmReportPeriod.LKReportPeriodViewModel.ModifyProperties Then
                    If VmReportPeriod.ItemModel.IsAddedOrModified() Then
                        Dim _Model = New ReportPeriodModel
                        _Model.ReportPeriod = VmReportPeriod.ReportPeriod
                        _Model.ReportPeriodDsc = VmReportPeriod.ReportPeriodDsc
                        _Model.ServiceType = VmReportPeriod.ServiceType
                        _Model.FromDate = VmReportPeriod.FromDate
                        _Model.ToDate = VmReportPeriod.ToDate
                        _Model.OpenReporting = VmReportPeriod.OpenReporting
                        _Model.OpenPublish = VmReportPeriod.OpenPublish
                        _Model.AttendanceFromDate = VmReportPeriod.AttendanceFromDate
                        _Model.AttendanceToDate = VmReportPeriod.AttendanceToDate
                        _Model.Archive = VmReportPeriod.Archive
                        _populatorModelList.Add(_Model)
                    ElseIf VmReportPeriod.ItemModelBase.IsDeleted() Then
                        ReportPeriodToDeleteList.Add(VmReportPeriod.ReportPeriod)
                    End If
                End If
            Next

            ' A failure in these sync calls returns after the main batch has already been sent;
            ' that batch is not undone here.
            If _populatorModelList.Count > 0 Then
                Dim _svcrep = Await Proxy.UpdateReportPeriodListToSyncAsync(True, _populatorModelList)
                SvcRepReport = _svcrep
                If Not SvcRepReport.Success Then Return SvcRepReport
            End If

            If ReportPeriodToDeleteList.Count > 0 Then
                Dim _svcrep = Await Proxy.DeleteReportPeriodListToSyncAsync(True, ReportPeriodToDeleteList)
                SvcRepReport = _svcrep
                If Not SvcRepReport.Success Then Return SvcRepReport
            End If

            For Each VM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                SvcRepReport = Await VM.AfterUpdateUserCodeAsync()
                If Not SvcRepReport.Success Then Return SvcRepReport
            Next

            ' Progress rises once per call that sent a batch, regardless of row count.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Stage 3: the after-process hook runs on every row. On failure that row's Modified flag
        ' is cleared before returning.
        For Each VM In VmList
            SvcRepReport = Await VM.AfterUpdateProcessUserCodeAsync()
            If Not SvcRepReport.Success Then
                VM.Modified = False
                Return SvcRepReport
            End If
        Next

        ' ToList takes a snapshot, so removing deleted rows below does not change the sequence
        ' being enumerated.
        For Each SelectedViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            SelectedViewModel.ItemModel.AcceptAllChanges()

            ' Rows whose state still reads IsDeleted after AcceptAllChanges are dropped from the
            ' list.
            If SelectedViewModel.ItemModel.ObjectState = ObjectStateEnum.IsDeleted Then
                Me.VmList.Remove(SelectedViewModel)

            End If

        Next



        ' This holds the reply of the last stage that ran. For an empty list it is the fresh reply
        ' created at the start.
        SvcRepModel = SvcRepReport

        Return SvcRepModel

    End Function

    ''' <summary>
    ''' This collection has no lookups to load. It reports True, so callers set LookupsLoaded to
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)
        Return Await System.Threading.Tasks.Task.FromResult(True)
    End Function

End Class
