' Turns payment schedule lines into a bindable, ordered list of line view models and saves their
' edits back through the line data proxy. Lines arrive in two ways: the lookup loaders wrap lookup
' models, while the item loaders feed full models through LoadListAsync; both may clear or append
' to VmList. UpdateListAsync saves changes in a fixed order: user hooks, the table update, lookup
' refresh, the sync upload and delete, more hooks, and then change acceptance. Selecting a line
' loads its email activity and card transactions. Commands on the selected line open the dependent
' activity journal in the display container's fly-in panel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class PaymentScheduleLineViewModelCollection
  Inherits ListBaseViewModelCollection(Of PaymentScheduleLineViewModel)

  ''' <summary>
  ''' Backing store for the activity journal collection; ProcessCommandAsync and
  ''' DisplayActivityInPanel read it without a null check, so it must be assigned before any email
  ''' command runs.
  ''' </summary>
  Private m_Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, and the item loaders then skip LoadLookupsAsync; a
  ''' standalone collection should pass False.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

    Call MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False
    ' Initialisation runs last so that it sees the root, parent, dependency flag and
    ' ComplexViewModel setting already in place.
    Call Me.InitialiseViewModel()

  End Sub

#Region "Column Labels"

  ''' <summary>
  ''' Each column label first asks UserGetLabelDsc for a user-defined caption under the field key;
  ''' only when that returns False does it fall back to the language string for the same key, with
  ''' the English text as default.
  ''' </summary>
  Public ReadOnly Property Amount_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("Amount", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("Amount", "Amount")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property Attempts_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("Attempts", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("Attempts", "Attempts")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property DueDate_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("DueDate", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property Notes_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("Notes", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property NotificationEmailSent_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("NotificationEmailSent", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("NotificationEmailSent", "Notification Email Sent")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property PaymentSchedule_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("PaymentSchedule", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property PaymentScheduleLine_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("PaymentScheduleLine", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property ProcessDate_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("ProcessDate", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("ProcessDate", "Process Date")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property ScheduleDate_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("ScheduleDate", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
      End If
      Return sDsc
    End Get
  End Property

  Public ReadOnly Property Status_ColLabel As String
    Get
      Dim sDsc = ""
      If Not Me.UserGetLabelDsc("Status", sDsc) Then
        sDsc = XperiosLanguage.GetLanguageString("Status", "Status")
      End If
      Return sDsc
    End Get
  End Property


#End Region

#Region "Rollup Fields"


  ''' <summary>
  ''' Adds at most one to the root's UpdateStages per call, and only when some line with a model is
  ''' added, modified or deleted; a collection with no root is ignored.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    If RootViewModel IsNot Nothing Then
      ' The Count result is used as a condition, so any nonzero count, such as 3 changed lines,
      ' converts to True and still adds just 1.
      If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() Then
        RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub

#End Region

#Region " Tooltips"

  ''' <summary>
  ''' Tooltip texts come only from the language strings and have no user label override, unlike the
  ''' column labels.
  ''' </summary>
  Public ReadOnly Property Payment_ToolTip As String
    Get

      Return XperiosLanguage.GetLanguageString("Payment_ToolTip", "Notice to take payment")

    End Get
  End Property

  Public ReadOnly Property PaymentFailed_ToolTip As String
    Get

      Return XperiosLanguage.GetLanguageString("PaymentFailed_ToolTip", "Notice of failed payment")

    End Get
  End Property

  Public ReadOnly Property SuccessPayment_ToolTip As String
    Get

      Return XperiosLanguage.GetLanguageString("SuccessPayment_ToolTip", "Notice of successfull payment")

    End Get
  End Property

#End Region

#Region "Dependant Viewmodels"

  Public Property Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection
    Get
      Return m_Contact_ActivityJournalViewModelCollection
    End Get
    Set(value As Contact_ActivityJournalViewModelCollection)
      ' PropertyChanged is raised only when ChangePropertyValue reports that the stored reference
      ' actually changed.
      If Me.ChangePropertyValue(m_Contact_ActivityJournalViewModelCollection, value) Then
        Me.RaisePropertyChanged()
      End If
    End Set
  End Property

  Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Get
      ' The root must implement IActivityServiceViewModel, because DirectCast throws an
      ' InvalidCastException for any other type; the ledger collection belongs to the root and is
      ' not held here.
      Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
    End Get
  End Property

#End Region

#Region "Properties"

  ''' <summary>
  ''' These two labels use their own language keys, and the Scheduled key is "Scheduled_Label", not
  ''' the property name; neither consults UserGetLabelDsc.
  ''' </summary>
  Public ReadOnly Property Scheduled_ColLabel As String
    Get

      Return XperiosLanguage.GetLanguageString("Scheduled_Label", "Scheduled")

    End Get
  End Property

  Public ReadOnly Property Processed_ColLabel As String
    Get

      Return XperiosLanguage.GetLanguageString("Processed_ColLabel", "Processed")

    End Get
  End Property

#End Region

  Public Overrides Function GetFilteredList() As IEnumerable(Of PaymentScheduleLineViewModel)

    ' Lines marked Deleted stay in VmList until UpdateListAsync accepts the changes, so they are
    ' hidden here. The rest are sorted by DueDate ascending; for example, due dates of 3 March and
    ' 1 March show the 1 March line first.
    Return Me.VmList.Where(Function(x) x.ObjectState <> DataEnums.ObjectStateEnum.Deleted).OrderBy(Function(x) x.DueDate)

  End Function

#Region "Fields and Methods to Display the ActivityJournal Dependant ViewModel and View in the main DisplayContainer"

  ''' <summary>
  ''' Captions and the icon are set before the view is built so that the dialog view picks them up.
  ''' The view loader is resolved from the Bootstrapper container on each call.
  ''' </summary>
  Private Sub DisplayActivityInPanel()

    Me.Contact_ActivityJournalViewModelCollection.DialogName = "View Payment Schedule Emails"
    Me.Contact_ActivityJournalViewModelCollection.IconPath = "Email"
    Me.Contact_ActivityJournalViewModelCollection.DialogHeader_Visible = True

    Dim DialogView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucActivityJournal", Me.Contact_ActivityJournalViewModelCollection)

    Dim DisplayPanelViewModel As New DisplayPanelViewModel With {.View = DialogView, .ViewModel = Me.Contact_ActivityJournalViewModelCollection, .MenuItemKey = ""}

    ' Closing the journal only hides the fly-in panel; the panel view model stays assigned until
    ' another one replaces it.
    Me.Contact_ActivityJournalViewModelCollection.CloseAction = New Action(Sub()
                                                                             Me.DisplayContainerViewModel.FlyinPanelShow = False
                                                                           End Sub)
    Me.Contact_ActivityJournalViewModelCollection.DefineMenuToolBar()
    ' The panel content is assigned before FlyinPanelShow is set, so the container never shows an
    ' empty or stale panel.
    Me.DisplayContainerViewModel.FlyinPanel = DisplayPanelViewModel
    Me.DisplayContainerViewModel.FlyinPanelShow = True
    Me.Contact_ActivityJournalViewModelCollection.ViewIsActive = True
    ' The journal is marked active before its toolbar refresh, so the refresh reflects the
    ' now-visible view.
    Me.Contact_ActivityJournalViewModelCollection.ToolbarCoordinator.RefreshToolbarOnce()

  End Sub

#End Region

  ''' <summary>
  ''' Builds a single line view model from one lookup model, initialises it and makes it the current
  ''' item. On failure, the returned reply carries the proxy's error context and the list and
  ''' selection are left untouched.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of PaymentScheduleLineViewModel))

    Dim Reply As New ServerObjectReplyContext(Of PaymentScheduleLineViewModel)

    ' The Using block disposes the proxy when the method returns, including through the early
    ' error return.
    Using PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

      Dim ModelReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupItemAsync(ID)

      If ModelReply.Success = False Then
        Reply.SetError(ModelReply.ErrorContext)
        Return Reply
      End If

      ' The full item model argument is Nothing; the line is backed only by its lookup view model.
      Dim VM As New PaymentScheduleLineViewModel(Me, True, Nothing, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = ModelReply.Model})

      Await VM.InitialiseDataloadAsync()

      Reply.ReplyObject = VM

      Await Me.SetCurrentListItemAsync(VM)

    End Using

    Return Reply

  End Function

  ''' <summary>
  ''' Predicate is passed to the proxy's lookup as given, and an empty string is the default.
  ''' Because clearing happens before the fetch, a failed lookup with ClearList True returns the
  ''' proxy's error over an already emptied list.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

      Dim LookupModelListReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupAsync(Predicate)

      If LookupModelListReply.Success = False Then
        Return LookupModelListReply.ToServerReplyContext
      End If

      For Each LKModel In LookupModelListReply.ModelList

        ' Nothing here adds VM to VmList explicitly; the line is constructed with this collection
        ' as its first argument and then initialised.
        Dim VM As New PaymentScheduleLineViewModel(Me, True, Nothing, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = LKModel})

        Await VM.InitialiseDataloadAsync
      Next

    End Using

    ' The refresh runs only on success; the error path returns from inside the Using block first.
    Me.RefreshCollectionList()

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Fetches lookup models for one payment schedule and can merge them into an existing list.
  ''' </summary>
  Public Async Function GetLookupByPaymentScheduleAsync(PaymentSchedule As Guid,
                                                          Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)


    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

      Dim LookupModelListReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupByPaymentScheduleAsync(PaymentSchedule)

      If LookupModelListReply.Success = False Then
        Return LookupModelListReply.ToServerReplyContext
      End If

      For Each LKModel In LookupModelListReply.ModelList

        ' When appending, a lookup whose PaymentScheduleLine ID already appears in VmList is
        ' skipped, so calling twice with ClearList False does not duplicate lines. With ClearList
        ' True the list was emptied, so no check is needed.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.PaymentScheduleLine = LKModel.PaymentScheduleLine) Then
          Continue For
        End If

        Dim VM As New PaymentScheduleLineViewModel(Me, True, Nothing, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = LKModel})

        Await VM.InitialiseDataloadAsync
      Next

    End Using

    Me.RefreshCollectionList()

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Every filter value is passed straight to the matching proxy lookup. Unlike the per-schedule
  ''' variant, this loader does not skip lines already present when ClearList is False.
  ''' </summary>
  Public Async Function GetLookupByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule As Guid,
                                                          ScheduleDate As Date,
                                                          Status As String,
                                                          NotificationEmailSent As Date,
                                                          DueDate As Date,
                                                          Amount As Decimal,
                                                          Attempts As Byte,
                                                          Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)


    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

      Dim LookupModelListReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule, ScheduleDate, Status, NotificationEmailSent, DueDate, Amount, Attempts)

      If LookupModelListReply.Success = False Then
        Return LookupModelListReply.ToServerReplyContext
      End If

      For Each LKModel In LookupModelListReply.ModelList

        Dim VM As New PaymentScheduleLineViewModel(Me, True, Nothing, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = LKModel})

        Await VM.InitialiseDataloadAsync
      Next

    End Using

    Me.RefreshCollectionList()

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Replaces the whole list with the single line for ID, but only when the call succeeds and
  ''' returns a model. Otherwise the list is left as it was and the reply is returned for the caller
  ''' to inspect.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    ' The proxy here is created inline and not placed in a Using block, unlike the lookup loaders.
    Dim ServerReply = Await New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster).GetPaymentScheduleLineModelAsync(ID)

    If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then

      Me.VmList.Clear()

      Await New PaymentScheduleLineViewModel(Me, True, ServerReply.Model, Nothing).InitialiseDataloadAsync

      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await Me.LoadLookupsAsync()
      End If

      ' Both list notifications are raised so that bindings to the raw and the filtered list
      ' re-read.
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Pages through all lines, including archived ones when XperiosViewModel.IncludeArchive is set.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

      Dim ModelListReply = Await PaymentScheduleLineProxy.GetPaymentScheduleLineModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      ' Only the first page clears the list. For example, Offset 0 and Take 50 replace the list,
      ' while Offset 50 and Take 50 append the next 50 lines.
      Await LoadListAsync(ModelListReply, (Offset = 0))

      Return ModelListReply.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  ''' Unlike the lookup loaders, ClearList defaults to False here, so repeated calls append through
  ''' LoadListAsync. A failed reply leaves the list unchanged, but lookups are still loaded for a
  ''' standalone collection.
  ''' </summary>
  Public Async Function GetItemsByPaymentScheduleAsync(PaymentSchedule As Guid,
                                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleLineModel))

    Dim ModelListReply = Await New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster).GetPaymentScheduleLineModelListByPaymentScheduleAsync(PaymentSchedule)

    Await Me.LoadListAsync(ModelListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ModelListReply

  End Function


  ''' <summary>
  ''' NotificationEmailSent is nullable here and is passed through unchanged to the proxy filter.
  ''' </summary>
  Public Async Function GetItemsByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule As Guid,
                                                     ScheduleDate As Date,
                                                     Status As String,
                                                     NotificationEmailSent As Date?,
                                                     DueDate As Date,
                                                     Amount As Decimal,
                                                     Attempts As Byte,
                                                     Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PaymentScheduleLineModel))

    Dim ModelListReply = Await New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster).GetPaymentScheduleLineModelListByPaymentScheduleScheduleDateStatusNotificationEmailSentDueDateAmountAttemptsAsync(PaymentSchedule, ScheduleDate, Status, NotificationEmailSent, DueDate, Amount, Attempts)

    Await Me.LoadListAsync(ModelListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ModelListReply

  End Function

  ''' <summary>
  ''' Does nothing when the reply failed, so callers must check the reply they return. On success it
  ''' optionally clears, wraps each model in a new line view model and initialises it, then notifies
  ''' both list properties once after the loop.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of PaymentScheduleLineModel), Optional ClearList As Boolean = True) As Task

    If ServerReply.Success = True Then
      If ClearList = True Then
        Me.VmList.Clear()
      End If

      For Each ItemModel In ServerReply.ModelList
        Await New PaymentScheduleLineViewModel(Me, True, ItemModel).InitialiseDataloadAsync
      Next
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If

  End Function

  ''' <summary>
  ''' Merges models by PaymentScheduleLine ID: an existing line gets the new ItemModel, and any
  ''' other model gets a new view model. Each line is then initialised and loads its linked tables
  ''' in turn. Lines absent from ItemList are kept, and no list change notification is raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of PaymentScheduleLineModel)) As Task

    For Each ItemModel In ItemList
      Dim VM As PaymentScheduleLineViewModel = Nothing

      VM = Me.VmList.Where(Function(x) x.PaymentScheduleLine = ItemModel.PaymentScheduleLine).FirstOrDefault

      If VM Is Nothing Then
        VM = New PaymentScheduleLineViewModel(Me, True, ItemModel)
      Else
        VM.ItemModel = ItemModel
      End If

      Await VM.InitialiseDataloadAsync

      Await VM.GetLinkedTablesAsync

    Next

  End Function

  ''' <summary>
  ''' Saves in a fixed order, and the first failing step returns its reply at once, leaving any
  ''' later steps undone. The order is: pre-process hooks on all lines, pre-update hooks on lines
  ''' that need saving, the table update, lookup refresh, the sync upload and delete, post-update
  ''' hooks, post-process hooks on all lines, and finally acceptance of changes.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim ServerReplyContext As New ServerReplyContext

    ' Proxys used for all proxy calls in this function
    Dim PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

    Dim UpdateItemModelList As New List(Of PaymentScheduleLineModel)
    Dim DeleteItemModelList As New List(Of Guid)

    ' Call Code to Adjust Records before Update
    For Each PaymentScheduleLineViewModel In Me.VmList
      ' This hook runs for every line, changed or not, before any line is filtered by
      ' ObjectStateAction.
      ServerReplyContext = Await PaymentScheduleLineViewModel.BeforeUpdateProcessUserCodeAsync()
      If ServerReplyContext.Success = False Then
        Return ServerReplyContext
      End If
    Next

    ' Call Code to Adjust Records before Update
    For Each PaymentScheduleLineViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReplyContext = Await PaymentScheduleLineViewModel.BeforeUpdateUserCodeAsync()
      If ServerReplyContext.Success = False Then
        Return ServerReplyContext
      End If
    Next

    ' Only lines with a model that needs saving under ObjectStateAction (All by default) are sent.
    ' With none to send, the method skips straight to the post-process hooks.
    Dim PossibleModelList = Me.VmList.Where(Function(PaymentScheduleLineViewModel) PaymentScheduleLineViewModel.ItemModelBase IsNot Nothing AndAlso PaymentScheduleLineViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(PaymentScheduleLineViewModel) PaymentScheduleLineViewModel.ItemModel).ToList()

    If PossibleModelList.Count > 0 Then

      ' Update PaymentScheduleLine table
      ServerReplyContext = Await PaymentScheduleLineProxy.UpdatePaymentScheduleLineModelListAsync(PossibleModelList)
      If ServerReplyContext.Success = False Then
        Return ServerReplyContext
      End If

      If ServerReplyContext.Success = True Then

        ' After the table update, each added or modified line reloads its lookup model so that its
        ' displayed lookup values match the stored record.
        For Each LKPaymentScheduleLineVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim LKModelReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupItemAsync(LKPaymentScheduleLineVM.PaymentScheduleLine)
          If LKModelReply.Success AndAlso LKPaymentScheduleLineVM.LKPaymentScheduleLineViewModel IsNot Nothing AndAlso LKModelReply.Model IsNot Nothing Then
            LKPaymentScheduleLineVM.LKPaymentScheduleLineViewModel.LKPaymentScheduleLineModel = LKModelReply.Model
          End If
        Next

        ' Upload Added and Modified Useing the ToSync Proxy method
        For Each PaymentScheduleLineVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
          ' Only lines whose lookup view model has ModifyProperties set take part in the sync
          ' step. Added or modified lines get a fresh model copied field by field, and deleted
          ' lines contribute just their ID.
          If PaymentScheduleLineVM.LKPaymentScheduleLineViewModel IsNot Nothing AndAlso PaymentScheduleLineVM.LKPaymentScheduleLineViewModel.ModifyProperties Then
            If PaymentScheduleLineVM.ItemModel.IsAddedOrModified Then
              Dim UpdateItemModel As New PaymentScheduleLineModel
              UpdateItemModel.PaymentScheduleLine = PaymentScheduleLineVM.PaymentScheduleLine
              UpdateItemModel.PaymentSchedule = PaymentScheduleLineVM.PaymentSchedule
              UpdateItemModel.DueDate = PaymentScheduleLineVM.DueDate
              UpdateItemModel.ScheduleDate = PaymentScheduleLineVM.ScheduleDate
              UpdateItemModel.ProcessDate = PaymentScheduleLineVM.ProcessDate
              UpdateItemModel.Amount = PaymentScheduleLineVM.Amount
              UpdateItemModel.Status = PaymentScheduleLineVM.Status
              UpdateItemModel.Notes = PaymentScheduleLineVM.Notes
              UpdateItemModel.Attempts = PaymentScheduleLineVM.Attempts
              UpdateItemModel.NotificationEmailSent = PaymentScheduleLineVM.NotificationEmailSent
              UpdateItemModelList.Add(UpdateItemModel)
            ElseIf PaymentScheduleLineVM.ItemModelBase.IsDeleted Then
              DeleteItemModelList.Add(PaymentScheduleLineVM.PaymentScheduleLine)
            End If
          End If
        Next
        If UpdateItemModelList.Count > 0 Then
          ' The upload runs before the delete list is sent. If the upload fails, the deletions are
          ' not sent and the post-update hooks do not run.
          Dim StringReplyContext = Await PaymentScheduleLineProxy.UpdatePaymentScheduleLineListToSyncAsync(True, UpdateItemModelList)
          ServerReplyContext = StringReplyContext
          If ServerReplyContext.Success = False Then
            Return ServerReplyContext
          End If
        End If

        If DeleteItemModelList.Count > 0 Then
          Dim StringReplyContext = Await PaymentScheduleLineProxy.DeletePaymentScheduleLineListToSyncAsync(True, DeleteItemModelList)
          ServerReplyContext = StringReplyContext
          If ServerReplyContext.Success = False Then
            Return ServerReplyContext
          End If
        End If


        'Call Code to Adjust Records after Update
        For Each PaymentScheduleLineViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
          ServerReplyContext = Await PaymentScheduleLineViewModel.AfterUpdateUserCodeAsync()
          If ServerReplyContext.Success = False Then
            Return ServerReplyContext
          End If
        Next

        ' Progress rises by one per successful table update, not once per line.
        If Me.RootViewModel IsNot Nothing Then
          Me.RootViewModel.UpdateProgress += 1
        End If

      Else
        Return ServerReplyContext
      End If

    End If

    ' Runs for every line whether or not anything was saved. On the first failure that line's
    ' Modified flag is cleared before returning, and later lines are neither processed nor
    ' accepted.
    For Each PaymentScheduleLineViewModel In Me.VmList
      ServerReplyContext = Await PaymentScheduleLineViewModel.AfterUpdateProcessUserCodeAsync()
      If ServerReplyContext.Success = False Then
        PaymentScheduleLineViewModel.Modified = False
        Return ServerReplyContext
      End If
    Next

    ' ToList takes a snapshot, so removing deleted lines from VmList inside the loop does not
    ' disturb the enumeration. A line whose state still reads Deleted after AcceptAllChanges
    ' leaves the list.
    For Each PaymentScheduleLineViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
      PaymentScheduleLineViewModel.ItemModel.AcceptAllChanges()
      If PaymentScheduleLineViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(PaymentScheduleLineViewModel)
      End If
    Next

    Return ServerReplyContext

  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' There are no lookups to load, so the method reports success at once; Task.FromResult
    ' supplies the awaited value.
    Return Await Task.FromResult(True)

  End Function

  ''' <summary>
  ''' On selection, the line's email activity data loads first, then its card transactions.
  ''' Property-changed notices for the notice, fail 1 to 4, success and card transaction members
  ''' make their bindings re-read. The toolbar is refreshed before the base class handles the
  ''' change, and a Nothing selection goes straight to the base.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(Value As PaymentScheduleLineViewModel) As Task(Of Boolean)

    If Value IsNot Nothing Then

      Await Value.GetEmailDataAsync()

      If Value IsNot Nothing Then

        Await Value.GetCardTransactionViewModelAsync()

        Value.RaisePropertyChanged("NoticeContactActivityItem")
        Value.RaisePropertyChanged("Fail1ContactActivityItem")
        Value.RaisePropertyChanged("Fail2ContactActivityItem")
        Value.RaisePropertyChanged("Fail3ContactActivityItem")
        Value.RaisePropertyChanged("Fail4ContactActivityItem")
        Value.RaisePropertyChanged("SuccessContactActivityItem")
        Value.RaisePropertyChanged("CardTransactionList")

      End If

      Me.ToolbarCoordinator.RefreshToolbarOnce()

    End If

    Return Await MyBase.CurrentListViewModelChangedAsync(Value)

  End Function

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

    ' Each email command requires a current line and an assigned activity journal collection. The
    ' journal is filtered by the line's PaymentScheduleLine ID, and the activity item that matches
    ' the command is selected before the panel opens.
    Select Case CStr(Param)
      Case "NotificationEmail"

        Me.Contact_ActivityJournalViewModelCollection.FilterByLinkID = Me.CurrentListViewModel.PaymentScheduleLine

        Await Me.Contact_ActivityJournalViewModelCollection.SetCurrentListItemAsync(Me.CurrentListViewModel.NoticeContactActivityItem)

        Me.DisplayActivityInPanel()

        Return New CommandReplyContext(True)

      Case "FailEmail"

        Me.Contact_ActivityJournalViewModelCollection.FilterByLinkID = Me.CurrentListViewModel.PaymentScheduleLine

        ' The fail command selects FailContactActivityItem, not one of the numbered fail items
        ' that are refreshed on selection.
        Await Me.Contact_ActivityJournalViewModelCollection.SetCurrentListItemAsync(Me.CurrentListViewModel.FailContactActivityItem)

        Me.DisplayActivityInPanel()

        Return New CommandReplyContext(True)

      Case "SuccessEmail"

        Me.Contact_ActivityJournalViewModelCollection.FilterByLinkID = Me.CurrentListViewModel.PaymentScheduleLine

        Await Me.Contact_ActivityJournalViewModelCollection.SetCurrentListItemAsync(Me.CurrentListViewModel.SuccessContactActivityItem)

        Me.DisplayActivityInPanel()

        Return New CommandReplyContext(True)


      Case Else

        ' Any other parameter, including one that is not a string, is passed to the base class;
        ' CStr converts it first, so a non-string value must convert to a string.
        Return Await MyBase.ProcessCommandAsync(Param)

    End Select

  End Function

  ''' <summary>
  ''' Appends this schedule's lines without clearing. On failure it shows an error message and
  ''' returns the failed reply. On success it refreshes the list and selects the first line,
  ''' returning a new reply.
  ''' </summary>
  Public Async Function LoadPaymentScheduleLinesAsync(PaymentSchedule As Guid) As Task(Of ServerReplyContext)

    Dim Reply As New ServerReplyContext

    Dim ListReply = Await Me.GetItemsByPaymentScheduleAsync(PaymentSchedule:=PaymentSchedule, ClearList:=False)

    If ListReply.Success = False Then
      BaseViewModel.DisplayErrorMessage("Get Delegate Payment Schedule", ListReply.ErrorContext, True, Nothing)
      Reply = ListReply.ToServerReplyContext
    Else
      Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End If

    Return Reply

  End Function

  Public Async Function LoadLookupPaymentScheduleLinesAsync(PaymentSchedule As Guid) As Task(Of ServerReplyContext)

    Dim PaymentScheduleLineProxy = New DataProxy.PaymentScheduleLineProxy(UseMaster:=Me.UseMaster)

    ' The filter is a predicate string built from the schedule ID, which Guid.ToString gives in
    ' its hyphenated form, wrapped in single quotes after "PaymentSchedule=".
    Dim ModelReply = Await PaymentScheduleLineProxy.PaymentScheduleLineLookupAsync("PaymentSchedule='" & PaymentSchedule.ToString() & "'")

    If ModelReply.Success = True Then
      ' The list is cleared only after a successful lookup, so a failure leaves the current lines
      ' in place and returns the converted error reply.
      Me.VmList.Clear()
      For Each Model In ModelReply.ModelList
        ' Unlike the other lookup loaders, this one passes a fifth constructor argument, False,
        ' and does not await InitialiseDataloadAsync.
        Dim VM As New PaymentScheduleLineViewModel(Me, True, Nothing, New LKPaymentScheduleLineViewModel With {.LKPaymentScheduleLineModel = Model}, False)
      Next
      ' After the loop, the list is refreshed and the first line is selected.
      Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End If

    Return ModelReply.ToServerReplyContext

  End Function

End Class
