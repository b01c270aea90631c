' Backs an invoice-browsing dialog over one contact ledger collection. The user picks a status
' flag (all, outstanding, disputed or in review), may type part of an invoice number, and may tick
' a date range. The "InvoiceFilter" command then runs LoadInvoicesAsync, which sets the
' collection's ListFilter and asks it for matching invoices. Toolbar building, tool visibility,
' loading, saving and unhandled commands are all passed on to that collection. It is created in
' InitialiseViewModel, so that method must run before any of the others or before a status flag is
' changed.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class BusManDebtorInvoicesViewModel : Inherits DialogViewModel
    Implements IActivityServiceViewModel


    ''' <summary>
    ''' The only child collection this class creates. The diary, activity, plan, pupil and resource
    ''' collections below are never assigned in this class, so they stay Nothing unless something
    ''' outside sets them.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' Raises the change notification only when ChangePropertyValue returns True, so
            ' assigning the same collection again notifies nobody.
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then RaisePropertyChanged("ContactLedgerViewModelCollection")
        End Set
    End Property

    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value) Then RaisePropertyChanged("DiaryViewModelCollection")
        End Set
    End Property

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then RaisePropertyChanged("ContactActivityViewModelCollection")
        End Set
    End Property

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value) Then RaisePropertyChanged("ActivityPlanViewModelCollection")
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then RaisePropertyChanged("PupilActivityViewModelCollection")
        End Set
    End Property

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value) Then RaisePropertyChanged("ResourceAssignmentViewModelCollection")
        End Set
    End Property

    ''' <summary>
    ''' These four interface flags are constants: this dialog always reports itself as a finance
    ''' view and never as a schedule, diary or payment schedule view.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, so a new dialog starts on "All". The four status flags are not made
    ''' exclusive here. LoadInvoicesAsync tests them in the fixed order All, Outstanding, Disputed,
    ''' InReview, and the first True one wins.
    ''' </summary>
    Private m_AllInvoices As Boolean = True
    Public Property AllInvoices As Boolean
        Get
            Return m_AllInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllInvoices, value) Then
                RaisePropertyChanged("AllInvoices")
                ' Clears the loaded rows whenever the status changes, so rows fetched under the
                ' old status are not left on screen. This needs ContactLedgerViewModelCollection
                ' to exist already.
                ContactLedgerViewModelCollection.ClearCollection(True)
            End If
        End Set
    End Property

    Private m_OutstandingInvoices As Boolean
    Public Property OutstandingInvoices As Boolean
        Get
            Return m_OutstandingInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_OutstandingInvoices, value) Then
                RaisePropertyChanged("OutstandingInvoices")
                ContactLedgerViewModelCollection.ClearCollection(True)
            End If
        End Set
    End Property

    Private m_DisputedInvoices As Boolean
    Public Property DisputedInvoices As Boolean
        Get
            Return m_DisputedInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DisputedInvoices, value) Then
                RaisePropertyChanged("DisputedInvoices")
                ContactLedgerViewModelCollection.ClearCollection(True)
            End If
        End Set
    End Property

    Private m_InReviewInvoices As Boolean
    Public Property InReviewInvoices As Boolean
        Get
            Return m_InReviewInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_InReviewInvoices, value) Then
                RaisePropertyChanged("InReviewInvoices")
                ContactLedgerViewModelCollection.ClearCollection(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the status flags, changing this text neither clears nor reloads the list. It only
    ''' takes effect on the next "InvoiceFilter" command.
    ''' </summary>
    Private m_InvoiceFilter As String
    Public Property InvoiceFilter As String
        Get
            Return m_InvoiceFilter
        End Get
        Set(value As String)
            If ChangePropertyValue(m_InvoiceFilter, value) Then RaisePropertyChanged("InvoiceFilter")
        End Set
    End Property

    Public ReadOnly Property InvoiceFilter_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceFilter_ToolTip", "Enter all or part of the Invoice Number and Press Find")
        End Get
    End Property

    ''' <summary>
    ''' Both dates start at today's date, taken when the dialog is constructed. They are sent to the
    ''' lookup only while DateChecked is True.
    ''' </summary>
    Private m_FromDate As Date = Now.Date
    Public Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_FromDate, value) Then RaisePropertyChanged("FromDate")
        End Set
    End Property

    Private m_FromDate_Visible As Boolean
    Public Property FromDate_Visible As Boolean
        Get
            Return m_FromDate_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FromDate_Visible, value) Then RaisePropertyChanged("FromDate_Visible")
        End Set
    End Property

    Private m_ToDate As Date = Now.Date
    Public Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_ToDate, value) Then RaisePropertyChanged("ToDate")
        End Set
    End Property

    Private m_ToDate_Visible As Boolean
    Public Property ToDate_Visible As Boolean
        Get
            Return m_ToDate_Visible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ToDate_Visible, value) Then RaisePropertyChanged("ToDate_Visible")
        End Set
    End Property

    Private m_DateChecked As Boolean
    Public Property DateChecked As Boolean
        Get
            Return m_DateChecked
        End Get
        Set(value As Boolean)
            ' Keeps both date pickers' visibility in step with the tick box. Toggling it does not
            ' clear the current rows.
            If ChangePropertyValue(m_DateChecked, value) Then
                RaisePropertyChanged("DateChecked")
                FromDate_Visible = value
                ToDate_Visible = value
            End If
        End Set
    End Property

    Public ReadOnly Property AllInvoices_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AllInvoices_Label", "All")
        End Get
    End Property

    Public ReadOnly Property Outstanding_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Outstanding_Label", "Outstanding")
        End Get
    End Property

    Public ReadOnly Property Pending_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Pending_Label", "Pending")
        End Get
    End Property

    Public ReadOnly Property InReview_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InReview_Label", "In Review")
        End Get
    End Property

    Public ReadOnly Property Disputed_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Disputed_Label", "Disputed")
        End Get
    End Property

    Public ReadOnly Property InvoiceFilter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceFilter_Label", "Invoice No")
        End Get
    End Property

    Public ReadOnly Property DateRange_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DateRange_Label", "Date Range")
        End Get
    End Property

    Public ReadOnly Property To_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("To_Label", "To")
        End Get
    End Property

    ''' <summary>
    ''' Shown when "All" is chosen with no date range and an empty invoice filter, which stops
    ''' ProcessCommandAsync from running an unbounded lookup.
    ''' </summary>
    Public ReadOnly Property AllInvoiceFilter_Message As String
        Get
            Return XperiosLanguage.GetLanguageString("AllInvoiceFilter_Message", "When selecting All Invoices you must enter a date range or Search Filter")
        End Get
    End Property

    ''' <summary>
    ''' Builds the ledger collection before the base initialisation runs, so anything the base
    ''' triggers can already reach it.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        'construct the sub groups
        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)

        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The base call fills ToolBarItems first. The collection's tools are then merged in, the local
    ''' OpenContact tool is added, and finally the communication tools. OpenContact's visibility is
    ''' a lambda, so it is re-evaluated through ShowToolBarTool each time the toolbar refreshes.
    ''' </summary>
    Public Overloads Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        MergeToolbars(ToolBarItems, ContactLedgerViewModelCollection.DefineMenuToolBar())

        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "OpenContact", .ToolBarToolTip = XperiosLanguage.GetLanguageString("OpenContact", "Open Contact"),
                                               .ButtonPath = "Contact", .ToolBarItemVisibleAction = Function() ShowToolBarTool("OpenContact")})

        DefineCommunicationTools()

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Resolution order: the base answers for common tools and returns Nothing for keys it does not
    ''' own, then the collection is asked. Local keys are checked last and override both. For
    ''' example, "OpenContact" ends up True only when a ledger row is selected, whatever the earlier
    ''' parts said. Unknown keys still return Nothing.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        'Part 1: call the baseview model for common tools
        Dim ReturnValue As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If ReturnValue Is Nothing Then
            'Part 2: call the child item which owns that tool via its ToolBarItemVisibleActiom (collection ,list, item
            ReturnValue = ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)
        End If

        'Part3 Define local tools on this viewmodel
        Select Case ToolBarItemKey
            ' The result depends only on whether a row is current, which is why LoadInvoicesAsync
            ' refreshes the toolbar after every load.
            Case "OpenContact"
                ReturnValue = (ContactLedgerViewModelCollection.CurrentListViewModel IsNot Nothing)
        End Select

        Return ReturnValue
    End Function

#Region " ACTIONS"

    ''' <summary>
    ''' Opens the selected row's debtor as a standalone contact record card in its own window. It
    ''' relies on a current row; the OpenContact tool is only visible when one exists.
    ''' </summary>
    Public Async Function PopoutContactViewAsync() As Task
        Dim RecordMenuItem As MenuItem = MenuManager.GetMenuItem("Contact")
        ' The Debtor value serves as both ContactID and ID of the new contact view model.
        Dim ParentViewModel As ContactViewModel = New ContactViewModel With {.ContactID = ContactLedgerViewModelCollection.CurrentListViewModel.Debtor,
                                                                             .ID = ContactLedgerViewModelCollection.CurrentListViewModel.Debtor,
                                                                             .ItemTypeDsc = RecordMenuItem.FullDesc}
        ' Makes the new view model its own root, so it is not attached under this dialog.
        ParentViewModel.SetRootViewModel(ParentViewModel)

        Dim RecordCardPanel As DisplayPanelViewModel = New DisplayPanelViewModel With {.ViewModel = ParentViewModel}
        Dim RecordCardDisplayContainer As DisplayContainerViewModel = New DisplayContainerViewModel With {.MenuItem = RecordMenuItem, .FlyinPanelShow = False, .IsPopout = True, .MainDisplayPanel = RecordCardPanel}
        ParentViewModel.SetDisplayContainerViewModel(RecordCardDisplayContainer)
        ParentViewModel.DefineInitialMenu(RecordMenuItem) 'important - this is not obvious and easy to get wrong
        ' Each step is awaited before the next: initialise, then make sure the contact item is
        ' loaded, then run its data load. The view is attached only after the data is in place.
        ParentViewModel.InitialiseViewModel()
        Await ParentViewModel.EnsureItemLoadedAsync
        Await ParentViewModel.InitialiseDataloadAsync()

        ' If no record card view exists for the menu key, no window opens, even though the contact
        ' has already been loaded.
        Dim UIElement As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetMenuItemRecordCardView(RecordMenuItem.ItemKey)
        If UIElement IsNot Nothing Then
            RecordCardDisplayContainer.SetMainPanel(DirectCast(UIElement, IDisplayPanelChild), ParentViewModel, RecordMenuItem.ItemKey)
            DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).PopoutWindow(RecordCardDisplayContainer)
            ' The popped-out container's toolbar is refreshed once the window exists, so its tools
            ' reflect the loaded contact.
            RecordCardDisplayContainer.ChildViewModel.ToolbarCoordinator.RefreshToolbarOnce()
        End If
    End Function

    ''' <summary>
    ''' Loads the ledger collection first and returns the base result. A failed reply from the
    ''' collection is not inspected here.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        Return Await MyBase.InitialiseDataloadAsync
    End Function

    ''' <summary>
    ''' Saving is left entirely to the collection's UpdateListAsync. The dialog's filter fields and
    ''' dates are never saved.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ActGeneral)
    End Function

    ''' <summary>
    ''' Maps the status flags onto a list filter name and an invoice option. InvoiceOption starts at
    ''' 0 and stays there for "All". For example, with AllInvoices False and OutstandingInvoices
    ''' True, ListFilter becomes "Outstanding" and the option becomes Outstanding. If no flag is
    ''' True, ListFilter is left as it was and the option stays 0.
    ''' </summary>
    Private Async Function LoadInvoicesAsync() As Task
        Dim InvoiceOption As DLInvoiceModel.InvoiceOptionEnum = 0
        If AllInvoices Then
            ContactLedgerViewModelCollection.ListFilter = "All"
        ElseIf OutstandingInvoices Then
            ContactLedgerViewModelCollection.ListFilter = "Outstanding"
            InvoiceOption = DLInvoiceModel.InvoiceOptionEnum.Outstanding
        ElseIf DisputedInvoices Then
            ContactLedgerViewModelCollection.ListFilter = "Disputed"
            InvoiceOption = DLInvoiceModel.InvoiceOptionEnum.Disputed
        ElseIf InReviewInvoices Then
            ContactLedgerViewModelCollection.ListFilter = "InReview"
            InvoiceOption = DLInvoiceModel.InvoiceOptionEnum.InReview
        End If

        ' The date range is sent only while the tick box is set. Otherwise both dates go as
        ' Nothing, even though FromDate and ToDate still hold values.
        If DateChecked Then
            Dim ServerReplyTic As ServerReplyContext = Await ContactLedgerViewModelCollection.DLInvoiceLookupByOptionAsync(InvoiceOption, InvoiceFilter, FromDate, ToDate)

            ' A failed lookup is reported, but the method still goes on to refresh the toolbar.
            If Not ServerReplyTic.Success Then
                DisplayErrorMessage("Read Invoice", ServerReplyTic.ErrorContext)
            End If
        Else
            Dim ServerReplyTic As ServerReplyContext = Await ContactLedgerViewModelCollection.DLInvoiceLookupByOptionAsync(InvoiceOption, InvoiceFilter, Nothing, Nothing)

            If Not ServerReplyTic.Success Then
                DisplayErrorMessage("Read Invoice", ServerReplyTic.ErrorContext)
            End If
        End If

        ' The selected row may have changed or vanished, so OpenContact's visibility is
        ' re-evaluated.
        ToolbarCoordinator.RefreshToolbarOnce()
    End Function

    ''' <summary>
    ''' Commands go first to the base, then to the local cases, then to the ledger collection, and
    ''' last to the communication commands. Each local case returns a processed reply, so its
    ''' command goes no further.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim ReplyContext As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        'first try base viewmodel processcommand
        If ReplyContext.CommandProcessed Then Return ReplyContext

        Select Case CStr(Param)
            ' Modified is reset only when the save succeeds. A failure shows an error and leaves
            ' the dialog marked as changed.
            Case "SaveRecord"
                Dim ServerReplyTic As ServerReplyContext = Await SaveDataAsync()
                If Not ServerReplyTic.Success Then
                    DisplayErrorMessage("Save Record", ServerReplyTic.ErrorContext)
                Else
                    Modified = False
                End If
                ' The command counts as processed even after a failed save, so it is not passed on
                ' to the collection.
                ReplyContext = New CommandReplyContext(True)
            Case "InvoiceFilter"
                ' Blocks the lookup when "All" is chosen with neither a date range nor filter
                ' text. In Visual Basic a Nothing string equals "", so an untouched filter is
                ' blocked too. For example, All ticked, date unticked and filter empty shows the
                ' message; typing "12" into the filter lets the load run.
                If AllInvoices AndAlso Not DateChecked AndAlso InvoiceFilter = "" Then
                    DisplayMessage(InvoiceFilter_Label, AllInvoiceFilter_Message)
                Else
                    Await LoadInvoicesAsync()
                End If
                ReplyContext = New CommandReplyContext(True)
            Case "OpenContact"
                Await PopoutContactViewAsync()
                ReplyContext = New CommandReplyContext(True)
            Case Else
                ' The binary If returns the collection's reply when it is not Nothing. Only
                ' otherwise is ProcessCommunicationCommandAsync awaited, so a command the
                ' collection handled never reaches the communication handler.
                ReplyContext = If(Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param), Await ProcessCommunicationCommandAsync(CStr(Param)))
        End Select

        Return ReplyContext
    End Function

#End Region


End Class
