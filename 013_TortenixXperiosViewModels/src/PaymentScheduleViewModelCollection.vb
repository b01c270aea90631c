' Keeps a client-side list of payment schedule view models. It fills the list from the payment
' schedule data proxy, either as lightweight lookup entries or as full models, saves edits back to
' the server and tracks which item is current. Each loader wraps the server models in
' PaymentScheduleViewModel instances created with this collection as their owner, then awaits
' their data-load initialisation. The academic year and term lookup lists are either fetched here
' or, when the collection is a dependency, read by property name from the parent view model. A
' save runs in a fixed order: pre-update hooks, a batch save, a lookup refresh, a sync save and a
' sync delete, post-update hooks, then change acceptance and removal of deleted rows.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class PaymentScheduleViewModelCollection
    Inherits ListBaseViewModelCollection(Of PaymentScheduleViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless told otherwise the collection reads its
    ''' lookup lists from ParentViewModel instead of fetching them in LoadLookupsAsync.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        ' Root, parent, dependency flag and ComplexViewModel are all assigned before
        ' InitialiseViewModel, so they are already in place when it runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Column Labels"
    ''' <summary>
    ''' Each column label works the same way: a label that UserGetLabelDsc supplies for the column
    ''' name wins; otherwise the language lookup for that name is used, with the English text given
    ''' here as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim ColName As String = "AcademicYear"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Academic Year")
            Return Value
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim ColName As String = "AcademicYearTerm"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Academic Year Term")
            Return Value
        End Get
    End Property
    Public ReadOnly Property CardAttached_ColLabel As String
        Get
            Dim ColName As String = "CardAttached"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Card Attached")
            Return Value
        End Get
    End Property
    Public ReadOnly Property CardTransRef_ColLabel As String
        Get
            Dim ColName As String = "CardTransRef"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Card Trans Ref")
            Return Value
        End Get
    End Property
    Public ReadOnly Property CardType_ColLabel As String
        Get
            Dim ColName As String = "CardType"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Card Type")
            Return Value
        End Get
    End Property
    Public ReadOnly Property CustomerRef_ColLabel As String
        Get
            Dim ColName As String = "CustomerRef"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Customer Ref")
            Return Value
        End Get
    End Property
    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim ColName As String = "Debtor"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Debtor")
            Return Value
        End Get
    End Property
    Public ReadOnly Property Expires_ColLabel As String
        Get
            Dim ColName As String = "Expires"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Expires")
            Return Value
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_ColLabel As String
        Get
            Dim ColName As String = "InstallmentOption"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Installment Option")
            Return Value
        End Get
    End Property
    Public ReadOnly Property InvoiceType_ColLabel As String
        Get
            Dim ColName As String = "InvoiceType"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Invoice Type")
            Return Value
        End Get
    End Property
    Public ReadOnly Property Last4Digits_ColLabel As String
        Get
            Dim ColName As String = "Last4Digits"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Last 4 Digits")
            Return Value
        End Get
    End Property
    Public ReadOnly Property PaymentSchedule_ColLabel As String
        Get
            Dim ColName As String = "PaymentSchedule"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Payment Schedule")
            Return Value
        End Get
    End Property
    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim ColName As String = "Status"
            Dim Value As String = ""
            If Not UserGetLabelDsc(ColName, Value) Then Value = XperiosLanguage.GetLanguageString(ColName, "Status")
            Return Value
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Adds at most one stage per call, however many items are pending. With three modified rows
    ''' and one deleted row, UpdateStages goes up by 1; with no pending rows, or with no root,
    ''' nothing changes.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count() <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "Lookup Collections"
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' The setter always writes the local field, but while IsDependancyViewModel is True the getter
    ''' ignores that field and asks the parent for its "AcademicYearLK" value, so a value set here
    ''' only shows once the flag is False.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' For an independent collection, the full academic year list is narrowed by FilterLookup
    ''' against the "AcademicYear" column. A dependent collection takes the parent's
    ''' already-filtered list instead.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    ''' <summary>
    ''' Same split as AcademicYearLK: the parent's "AcademicYearTermLK" is read while this
    ''' collection is a dependency, otherwise the locally loaded list is returned.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filters the term lookup on the "AcademicYearTerm" column when independent, or defers to the
    ''' parent's filtered list when dependent.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AvailableAcademicYearTermLK")
            Else
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
        End Get
    End Property
#End Region

    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' The DirectCast requires the root to implement IActivityServiceViewModel; any other
            ' root type raises an InvalidCastException, and a root of Nothing fails on the member
            ' access.
            Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
        End Get
    End Property

    Public Overrides Sub ViewModeChanged()
        If CurrentListViewModel IsNot Nothing Then
            'Sync the ViewMode of the CurrentListViewModel with the CurrentListViewModel.ViewMode.
            'VmList is bound to the ViewModelCollection for display.
            'So the Collection handles its own state as required.
            CurrentListViewModel.ViewMode = ViewMode
            ' The line collection of the current schedule is also switched, so its lines change
            ' mode together with their parent item.
            CurrentListViewModel.PaymentScheduleLineViewModelCollection.ViewMode = ViewMode
        End If

        'Then call the MyBase to fire the changed event to the UI...
        MyBase.ViewModeChanged()
    End Sub

#Region "Get"
    ''' <summary>
    ''' Fetches one schedule as a lookup model only. The view model is built with no full model and
    ''' the lookup wrapper as its data, and it becomes the current list item. On failure the error
    ''' context is copied into the reply and ReplyObject stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of PaymentScheduleViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of PaymentScheduleViewModel)

        Using DL As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await DL.PaymentScheduleLookupItemAsync(ID)
            If Not DLReply.Success Then
                ServerReply.SetError(DLReply.ErrorContext)
            Else
                Dim LKViewModel As New LKPaymentScheduleViewModel With {
                      .LKPaymentScheduleModel = DLReply.Model
                    }

                ' Nothing is passed for the full model because only the lookup projection has been
                ' fetched at this point.
                Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                Await VM.InitialiseDataloadAsync()

                ServerReply.ReplyObject = VM

                ' The current item is set only after initialisation has finished, so anything
                ' reacting to the change sees a loaded view model.
                Await Me.SetCurrentListItemAsync(VM)
            End If

        End Using

        Return ServerReply
    End Function
    ''' <summary>
    ''' An empty predicate is passed straight to the proxy. On failure the proxy reply is converted
    ''' and returned with the list already cleared, when ClearList is True, and no refresh is
    ''' performed.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await Proxy.PaymentScheduleLookupAsync(Predicate)
            If Not DLReply.Success Then
                Return DLReply.ToServerReplyContext
            Else
                For Each Item In DLReply.ModelList
                    Dim LKViewModel As New LKPaymentScheduleViewModel With {
                        .LKPaymentScheduleModel = Item
                    }

                    Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                    Await VM.InitialiseDataloadAsync()
                Next
            End If
        End Using
        ' The collection list is refreshed once, after every entry has been built, rather than
        ' once per item.
        RefreshCollectionList()

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Lookup entries are loaded for one academic year. When the list is not cleared, rows whose
    ''' PaymentSchedule key is already present are skipped.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await Proxy.PaymentScheduleLookupByAcademicYearAsync(AcademicYear)
            If Not DLReply.Success Then
                Return DLReply.ToServerReplyContext
            Else
                For Each Item In DLReply.ModelList
                    ' Prevents duplicates when appending. If the list holds schedules A and B and
                    ' the server returns B and C, only C gets a new view model. When ClearList is
                    ' True the list is already empty, so the check is skipped.
                    If Not ClearList AndAlso VmList.Any(Function(x) x.PaymentSchedule = Item.PaymentSchedule) Then
                        Continue For
                    End If

                    Dim LKViewModel As New LKPaymentScheduleViewModel With {
                        .LKPaymentScheduleModel = Item
                    }

                    Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                    Await VM.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same flow as the academic year lookup, keyed on the term instead. Failure returns the
    ''' converted proxy reply, and success returns a fresh, empty reply context.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await Proxy.PaymentScheduleLookupByAcademicYearTermAsync(AcademicYearTerm)
            If Not DLReply.Success Then
                Return DLReply.ToServerReplyContext
            Else
                For Each Item In DLReply.ModelList
                    If Not ClearList AndAlso VmList.Any(Function(x) x.PaymentSchedule = Item.PaymentSchedule) Then
                        Continue For
                    End If

                    Dim LKViewModel As New LKPaymentScheduleViewModel With {
                        .LKPaymentScheduleModel = Item
                    }

                    Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                    Await VM.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same flow, filtered by debtor, with the same skip of already-listed schedules when
    ''' appending.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await Proxy.PaymentScheduleLookupByDebtorAsync(Debtor)
            If Not DLReply.Success Then
                Return DLReply.ToServerReplyContext
            Else
                For Each Item In DLReply.ModelList
                    If Not ClearList AndAlso VmList.Any(Function(x) x.PaymentSchedule = Item.PaymentSchedule) Then
                        Continue For
                    End If

                    Dim LKViewModel As New LKPaymentScheduleViewModel With {
                        .LKPaymentScheduleModel = Item
                    }

                    Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                    Await VM.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' All six filter values go to the proxy unchanged. This loader performs no check against
    ''' schedules already in the list.
    ''' </summary>
    Public Async Function GetLookupByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(Status As String, InvoiceType As Byte, CardTransRef As String, Debtor As Guid, CustomerRef As String, Last4Digits As String, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()

        Using Proxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            Dim DLReply = Await Proxy.PaymentScheduleLookupByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(Status, InvoiceType, CardTransRef, Debtor, CustomerRef, Last4Digits)
            If Not DLReply.Success Then
                Return DLReply.ToServerReplyContext
            Else
                For Each Item In DLReply.ModelList
                    Dim LKViewModel As New LKPaymentScheduleViewModel With {
                        .LKPaymentScheduleModel = Item
                    }

                    Dim VM As New PaymentScheduleViewModel(Me, True, Nothing, LKViewModel)
                    Await VM.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Replaces the whole list with the single requested schedule, but only when the call succeeds
    ''' and returns a model. On failure, or when no model comes back, the existing list is left
    ''' untouched and the failing reply is returned.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of PaymentScheduleModel)

        ServerReply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelAsync(ID)
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()

            Dim VM As New PaymentScheduleViewModel(Me, True, ServerReply.Model)
            Await VM.InitialiseDataloadAsync()

            If Not IsDependancyViewModel Then
                ' Only an independent collection loads its own lookups; a dependent one relies on
                ' its parent for them.
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Pages through all schedules. Offset 0 clears the list before loading; for example, Offset 0
    ''' with Take 50 replaces the list, then Offset 50 with Take 50 appends the next page to it.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of PaymentScheduleModel)

        Using PaymentScheduleProxy As New DataProxy.PaymentScheduleProxy(UseMaster)
            ' IncludeArchive is forwarded, so whether archived schedules come back depends on that
            ' setting at call time.
            ServerReply = Await PaymentScheduleProxy.GetPaymentScheduleModelListAsync(IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)
        End Using

        Return ServerReply.ToServerReplyContext()
    End Function
    ''' <summary>
    ''' Unlike the lookup loaders, ClearList defaults to False here, so results are appended unless
    ''' asked otherwise. The server reply is returned whether or not it succeeded.
    ''' </summary>
    Public Overloads Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        ' The reply is passed on even when it failed; LoadListAsync then changes nothing, but the
        ' lookups are still loaded when the collection is independent.
        Dim Reply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelListByAcademicYearAsync(AcademicYear)
        Await LoadListAsync(Reply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Reply
    End Function
    ''' <summary>
    ''' Full models are loaded for one term; with the default ClearList False they are appended to
    ''' the current list.
    ''' </summary>
    Public Overloads Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim Reply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelListByAcademicYearTermAsync(AcademicYearTerm)
        Await LoadListAsync(Reply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Reply
    End Function
    ''' <summary>
    ''' Full models are loaded for one debtor, appended unless ClearList is True; the reply is
    ''' returned unchanged.
    ''' </summary>
    Public Overloads Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim Reply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelListByDebtorAsync(Debtor)
        Await LoadListAsync(Reply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Reply
    End Function
    ''' <summary>
    ''' The six filter values go to the proxy unchanged, and the results are appended by default.
    ''' </summary>
    Public Overloads Async Function GetItemsByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(Status As String, InvoiceType As Byte, CardTransRef As String, Debtor As Guid, CustomerRef As String, Last4Digits As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleModel))
        Dim Reply = Await New DataProxy.PaymentScheduleProxy(UseMaster).GetPaymentScheduleModelListByStatusInvoiceTypeCardTransRefDebtorCustomerRefLast4DigitsAsync(Status, InvoiceType, CardTransRef, Debtor, CustomerRef, Last4Digits)
        Await LoadListAsync(Reply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Does nothing on a failed reply, so a failed page leaves the list and its bindings as they
    ''' were. Change notifications for both lists are raised only after every model has been
    ''' initialised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of PaymentScheduleModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            'Clear the collection if the offset is zero. (ie this is the first page of data...)
            If ClearList Then Me.VmList.Clear()

            For Each PaymentScheduleModel In ServerReply.ModelList
                Dim VM As New PaymentScheduleViewModel(Me, True, PaymentScheduleModel)

                Await VM.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges models into the list by PaymentSchedule key. An existing view model gets the new
    ''' model swapped in and a missing one is created. Either way it is re-initialised and its
    ''' linked tables are loaded, one item at a time in list order.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of PaymentScheduleModel)) As Task
        For Each PaymentScheduleModel In ItemList
            Dim VM As PaymentScheduleViewModel = Me.VmList.Where(Function(x) x.PaymentSchedule = PaymentScheduleModel.PaymentSchedule).FirstOrDefault
            If VM Is Nothing Then
                VM = New PaymentScheduleViewModel(Me, True, PaymentScheduleModel)
            Else
                ' Reusing the existing view model keeps the same instance in the list, so bindings
                ' to it stay valid while its data is replaced.
                VM.ItemModel = PaymentScheduleModel
            End If

            Await VM.InitialiseDataloadAsync()
            Await VM.GetLinkedTablesAsync
        Next
    End Function
#End Region

#Region "Updates"
    ''' <summary>
    ''' ObjectStateAction decides which pending states count as needing an update; the default All
    ''' covers every pending state. Any failing step returns at once with that step's reply, so the
    ''' later steps do not run.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        Dim PaymentScheduleProxy As New DataProxy.PaymentScheduleProxy(UseMaster)
        Dim PaymentScheduleModelAddsnUpdates As New List(Of PaymentScheduleModel)
        Dim PaymentScheduleModelDeletes As New List(Of Guid)

        'call virtual fuctions to perform additional stuff
        For Each PaymentScheduleViewModel In VmList
            ' Runs on every item, changed or not, before anything is sent. A single failure stops
            ' the whole save before any server call.
            ServerReply = Await PaymentScheduleViewModel.BeforeUpdateProcessUserCodeAsync()
            If Not ServerReply.Success Then Return ServerReply
        Next

        ' Runs only on items that the chosen ObjectStateAction marks for update.
        For Each PaymentScheduleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await PaymentScheduleViewModel.BeforeUpdateUserCodeAsync()
            If Not ServerReply.Success Then Return ServerReply
        Next

        ' Items without a model are left out. When nothing qualifies, the server save, sync and
        ' post-update hooks are all skipped, and processing resumes at the after-process loop.
        Dim PaymentScheduleModelList As List(Of PaymentScheduleModel) = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList
        If PaymentScheduleModelList.Count > 0 Then
            ' All qualifying models go to the server in one call.
            ServerReply = Await PaymentScheduleProxy.UpdatePaymentScheduleModelListAsync(PaymentScheduleModelList)
            If Not ServerReply.Success Then Return ServerReply

            If ServerReply.Success Then
                ' After a successful save, every added or modified item has its lookup projection
                ' re-read from the server, but only when the item already has a lookup wrapper and
                ' the server returns a model.
                For Each PaymentScheduleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim DLReply = Await PaymentScheduleProxy.PaymentScheduleLookupItemAsync(PaymentScheduleViewModel.PaymentSchedule)
                    If DLReply.Success AndAlso PaymentScheduleViewModel.LKPaymentScheduleViewModel IsNot Nothing AndAlso DLReply.Model IsNot Nothing Then PaymentScheduleViewModel.LKPaymentScheduleViewModel.LKPaymentScheduleModel = DLReply.Model
                Next
            Else
                Return ServerReply
            End If

            For Each PaymentScheduleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup wrapper has ModifyProperties set take part in the
                ' secondary sync. Others are saved by the main call but not synced.
                If PaymentScheduleViewModel.LKPaymentScheduleViewModel IsNot Nothing AndAlso PaymentScheduleViewModel.LKPaymentScheduleViewModel.ModifyProperties Then
                    If PaymentScheduleViewModel.ItemModel.IsAddedOrModified Then
                        ' The sync copy holds only the schedule fields listed here, taken from the
                        ' view model's current values, not the whole model.
                        Dim SyncModel As New PaymentScheduleModel With {
                            .PaymentSchedule = PaymentScheduleViewModel.PaymentSchedule,
                            .Debtor = PaymentScheduleViewModel.Debtor,
                            .InvoiceType = PaymentScheduleViewModel.InvoiceType.Value,
                            .InstallmentOption = PaymentScheduleViewModel.InstallmentOption,
                            .Status = PaymentScheduleViewModel.Status,
                            .AcademicYear = PaymentScheduleViewModel.AcademicYear,
                            .AcademicYearTerm = PaymentScheduleViewModel.AcademicYearTerm,
                            .CardAttached = PaymentScheduleViewModel.CardAttached,
                            .CustomerRef = PaymentScheduleViewModel.CustomerRef,
                            .CardTransRef = PaymentScheduleViewModel.CardTransRef,
                            .Last4Digits = PaymentScheduleViewModel.Last4Digits,
                            .CardType = PaymentScheduleViewModel.CardType,
                            .Expires = PaymentScheduleViewModel.Expires
                        }
                        PaymentScheduleModelAddsnUpdates.Add(SyncModel)
                    ElseIf PaymentScheduleViewModel.ItemModelBase.IsDeleted Then
                        ' Deleted items are sent to the sync only by key.
                        PaymentScheduleModelDeletes.Add(PaymentScheduleViewModel.PaymentSchedule)
                    End If
                End If
            Next

            If PaymentScheduleModelAddsnUpdates.Count > 0 Then
                ' The adds-and-updates sync runs before the deletes sync, and each runs only when
                ' it has at least one entry.
                ServerReply = Await PaymentScheduleProxy.UpdatePaymentScheduleListToSyncAsync(True, PaymentScheduleModelAddsnUpdates)
                If Not ServerReply.Success Then Return ServerReply
            End If

            'Now do deleted items....
            If PaymentScheduleModelDeletes.Count > 0 Then
                ServerReply = Await PaymentScheduleProxy.DeletePaymentScheduleListToSyncAsync(True, PaymentScheduleModelDeletes)
                If Not ServerReply.Success Then Return ServerReply
            End If

            ' Post-update hooks run for items whose model reports that it was added, modified or
            ' deleted in this save.
            For Each PaymentScheduleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await PaymentScheduleViewModel.AfterUpdateUserCodeAsync()
                If Not ServerReply.Success Then Return ServerReply
            Next

            'The model for each viewmodel should be accepted...
            If RootViewModel IsNot Nothing Then
                ' UpdateProgress goes up once per successful batch save, not once per item.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        ' Runs on every item, even when nothing was saved. On the first failure that item's
        ' Modified flag is cleared and the save returns, so the items after it are not processed
        ' and no changes are accepted.
        For Each PaymentScheduleViewModel In VmList
            ServerReply = Await PaymentScheduleViewModel.AfterUpdateProcessUserCodeAsync()
            If Not ServerReply.Success Then
                PaymentScheduleViewModel.Modified = False
                Return ServerReply
            End If
        Next

        'Now remove from the list any deleted Items...
        For Each PaymentScheduleViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            'accept all changes (results in a deleted object being DBNew.. IsDeleted becomes false)
            PaymentScheduleViewModel.ItemModel.AcceptAllChanges()
            ' After AcceptAllChanges a deleted row ends up as DBNew, so this check removes the
            ' rows that were deleted. A row that was only modified keeps its saved state and stays
            ' in the list.
            If PaymentScheduleViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.DBNew Then
                Me.VmList.Remove(PaymentScheduleViewModel)
            End If
        Next

        Return ServerReply
    End Function
#End Region

#Region "Lookups"
    ''' <summary>
    ''' Fetches each lookup at most once per collection. A dependent collection fetches nothing but
    ''' still marks its lookups as loaded, since its getters read the parent's lists. The function
    ''' returns True in every case, so callers that store the result always record the lookups as
    ''' loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            If Not Me.IsDependancyViewModel Then
                'If it IS the parent viewmodel, then...write the lookups that are required...
                Dim AcademicYearReply = Await New DataProxy.AcademicYearProxy(UseMaster).AcademicYearLookupAsync("")
                Dim AcademicYearList As New List(Of LKAcademicYearViewModel)
                If AcademicYearReply.Success Then
                    For Each item In AcademicYearReply.ModelList
                        AcademicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                    Next
                    AcademicYearLK = AcademicYearList
                Else
                    ' A failed fetch yields an empty list rather than Nothing, so bindings and
                    ' FilterLookup get an empty collection.
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If

                ' The filtered list and the display name are re-announced because both depend on
                ' the list just assigned.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")

                'If it IS the parent viewmodel, then...write the lookups that are required...
                Dim AcademicYearTermReply = Await New DataProxy.AcademicYearTermProxy(UseMaster).AcademicYearTermLookupAsync("")
                Dim AcademicYearTermList As New List(Of LKAcademicYearTermViewModel)
                If AcademicYearTermReply.Success Then
                    For Each item In AcademicYearTermReply.ModelList
                        AcademicYearTermList.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = item})
                    Next
                    AcademicYearTermLK = AcademicYearTermList
                Else
                    ' As with academic years, a failed term fetch leaves an empty list in place.
                    AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                End If

                RaisePropertyChanged("AvailableAcademicYearTermLK")
                RaisePropertyChanged("AcademicYearTerm_DisplayName")

            End If

            ' The flag is set even when a fetch failed, so a failed lookup is not retried by later
            ' calls.
            LookupsLoaded = True
        End If

        Return True
    End Function

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As PaymentScheduleViewModel) As Task(Of Boolean)
        If Value IsNot Nothing Then
            ' The payment schedule lines of the newly selected item are loaded before the base
            ' handling runs. A selection of Nothing skips this step.
            Await Value.LoadPaymentScheduleLinesAsync()
        End If

        'Call the mybase to load the common lookups...
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function
#End Region

End Class
