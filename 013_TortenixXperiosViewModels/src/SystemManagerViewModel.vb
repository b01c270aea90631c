' Holds the state behind a system-management dialog: boolean flags the user sets to pick
' background processes, plus two string lists and a progress string for reporting. Most flag
' setters go through ChangePropertyValue and, only when the value actually changed, raise
' PropertyChanged and ask the toolbar coordinator to refresh inline. The toolbar adds one
' StartProcess item, whose visibility is answered by ShowToolBarTool. Five private async methods
' each open a DebtorProxy, make one server call with the current test-mode flag, then show either
' a completion message or the reply's error context. The constructor taking view models must run
' before use so the root, the parent and initialisation are in place.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class SystemManagerViewModel
  Inherits DialogViewModel

#Region " Properties "

  ''' <summary>
  ''' Backing field for the informational output list; the setter replaces the whole collection, and
  ''' notification fires only when ChangePropertyValue reports a change.
  ''' </summary>
  Private m_InfoList As ObjectModel.ObservableCollection(Of String)
  Public Property InfoList As ObjectModel.ObservableCollection(Of String)
    Get
      Return m_InfoList
    End Get
    Set(value As ObjectModel.ObservableCollection(Of String))
      If Me.ChangePropertyValue(m_InfoList, value, "") Then RaisePropertyChanged(NameOf(InfoList))
    End Set
  End Property

  ''' <summary>
  ''' Backing field for the error output list; it follows the same replace-and-notify pattern as
  ''' InfoList.
  ''' </summary>
  Private m_ErrorList As ObjectModel.ObservableCollection(Of String)
  Public Property ErrorList As ObjectModel.ObservableCollection(Of String)
    Get
      Return m_ErrorList
    End Get
    Set(value As ObjectModel.ObservableCollection(Of String))
      If Me.ChangePropertyValue(m_ErrorList, value, "") Then RaisePropertyChanged(NameOf(ErrorList))
    End Set
  End Property

  ''' <summary>
  ''' Free-text progress line; setting the same string again raises no PropertyChanged.
  ''' </summary>
  Private m_ProgressMessage As String
  Public Property ProgressMessage As String
    Get
      Return m_ProgressMessage
    End Get
    Set(value As String)
      If Me.ChangePropertyValue(m_ProgressMessage, value, "") Then RaisePropertyChanged(NameOf(ProgressMessage))
    End Set
  End Property

  Private m_CalculateParentInvoice As Boolean
  Public Property CalculateParentInvoice As Boolean
    Get
      Return m_CalculateParentInvoice
    End Get
    Set(value As Boolean)
      ' Notification and toolbar refresh both sit inside the If, so assigning the current value
      ' again (for example True when already True) triggers neither.
      If Me.ChangePropertyValue(m_CalculateParentInvoice, value, "") Then
        RaisePropertyChanged(NameOf(CalculateParentInvoice))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  ''' <summary>
  ''' This and the flags below follow the CalculateParentInvoice pattern: change check, then
  ''' PropertyChanged, then an inline toolbar refresh.
  ''' </summary>
  Private m_RaiseParentInvoice As Boolean
  Public Property RaiseParentInvoice As Boolean
    Get
      Return m_RaiseParentInvoice
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RaiseParentInvoice, value, "") Then
        RaisePropertyChanged(NameOf(RaiseParentInvoice))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_CalculateSchoolInvoice As Boolean
  Public Property CalculateSchoolInvoice As Boolean
    Get
      Return m_CalculateSchoolInvoice
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_CalculateSchoolInvoice, value, "") Then
        RaisePropertyChanged(NameOf(CalculateSchoolInvoice))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_RaiseSchoolInvoice As Boolean
  Public Property RaiseSchoolInvoice As Boolean
    Get
      Return m_RaiseSchoolInvoice
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RaiseSchoolInvoice, value, "") Then
        RaisePropertyChanged(NameOf(RaiseSchoolInvoice))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_DiariseWholeYear As Boolean
  Public Property DiariseWholeYear As Boolean
    Get
      Return m_DiariseWholeYear
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_DiariseWholeYear, value, "") Then
        RaisePropertyChanged(NameOf(DiariseWholeYear))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_SendReminderNotifications As Boolean
  Public Property SendReminderNotifications As Boolean
    Get
      Return m_SendReminderNotifications
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_SendReminderNotifications, value, "") Then
        RaisePropertyChanged(NameOf(SendReminderNotifications))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  ''' <summary>
  ''' This flag keeps a plain field with no change check.
  ''' </summary>
  Private _RunAutoCredits As Boolean
  Public Property RunAutoCredits As Boolean
    Get
      Return _RunAutoCredits
    End Get
    Set(value As Boolean)
      ' Direct assignment, so no PropertyChanged is raised and the toolbar is not refreshed,
      ' unlike the other process flags; a binding will not see changes made from code.
      _RunAutoCredits = value
    End Set
  End Property

  ''' <summary>
  ''' Backing field for the consultation-event session notification flag, which uses the same
  ''' notify-and-refresh pattern as the other flags.
  ''' </summary>
  Private m_RunConsultationEventSessionNotifications As Boolean

  Public Property RunConsultationEventSessionNotifications As Boolean
    Get
      Return m_RunConsultationEventSessionNotifications
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RunConsultationEventSessionNotifications, value, "") Then
        RaisePropertyChanged(NameOf(RunConsultationEventSessionNotifications))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_ProcessAbsenceNotifications As Boolean
  Public Property ProcessAbsenceNotifications As Boolean
    Get
      Return m_ProcessAbsenceNotifications
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_ProcessAbsenceNotifications, value, "") Then
        RaisePropertyChanged(NameOf(ProcessAbsenceNotifications))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_RunTuitionProgression As Boolean
  Public Property RunTuitionProgression As Boolean
    Get
      Return m_RunTuitionProgression
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RunTuitionProgression, value, "") Then
        RaisePropertyChanged(NameOf(RunTuitionProgression))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_RunGroupMemberProgression As Boolean
  Public Property RunGroupMemberProgression As Boolean
    Get
      Return m_RunGroupMemberProgression
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RunGroupMemberProgression, value, "") Then
        RaisePropertyChanged(NameOf(RunGroupMemberProgression))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_RunPupilHireProgression As Boolean
  Public Property RunPupilHireProgression As Boolean
    Get
      Return m_RunPupilHireProgression
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RunPupilHireProgression, value, "") Then
        RaisePropertyChanged(NameOf(RunPupilHireProgression))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_RunSchoolHireProgression As Boolean
  Public Property RunSchoolHireProgression As Boolean
    Get
      Return m_RunSchoolHireProgression
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_RunSchoolHireProgression, value, "") Then
        RaisePropertyChanged(NameOf(RunSchoolHireProgression))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  ''' <summary>
  ''' The three image-update flags here each refresh the toolbar on change, like the process flags
  ''' above.
  ''' </summary>
  Private m_UpdateActivityImages As Boolean
  Public Property UpdateActivityImages As Boolean
    Get
      Return m_UpdateActivityImages
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_UpdateActivityImages, value, "") Then
        RaisePropertyChanged(NameOf(UpdateActivityImages))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_UpdateResourceGroupImages As Boolean
  Public Property UpdateResourceGroupImages As Boolean
    Get
      Return m_UpdateResourceGroupImages
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_UpdateResourceGroupImages, value, "") Then
        RaisePropertyChanged(NameOf(UpdateResourceGroupImages))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_UpdateGroupImages As Boolean
  Public Property UpdateGroupImages As Boolean
    Get
      Return m_UpdateGroupImages
    End Get
    Set(value As Boolean)
      If Me.ChangePropertyValue(m_UpdateGroupImages, value, "") Then
        RaisePropertyChanged(NameOf(UpdateGroupImages))
        ToolbarCoordinator.RefreshToolbarInline()
      End If
    End Set
  End Property

  Private m_TransferImages As Boolean
  Public Property TransferImages As Boolean
    Get
      Return m_TransferImages
    End Get
    Set(value As Boolean)
      ' This setter raises PropertyChanged on change but, unlike most flags, does not call
      ' RefreshToolbarInline.
      If Me.ChangePropertyValue(m_TransferImages, value, "") Then
        RaisePropertyChanged(NameOf(TransferImages))
      End If
    End Set
  End Property

  Private Property AcademicYear As Guid?

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Only the base constructor runs here; no root or parent view model is set and
  ''' InitialiseViewModel is not called.
  ''' </summary>
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Visual Basic calls the parameterless base constructor implicitly first; the root and parent
  ''' are then assigned before InitialiseViewModel runs, so both are already set during
  ''' initialisation.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    InitialiseViewModel()
  End Sub

#End Region

#Region " Toolbar/Menubar "

  ''' <summary>
  ''' The base call fills the shared ToolBarItems list first, so StartProcess is appended after the
  ''' base items and the method returns that same list rather than the base call's return value.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()

    ToolBarItems.Add(New ToolBarItem() With {
                     .ToolBarItemKey = "StartProcess",
                     .ToolBarToolTip = "Start the selected process",
                     .ButtonPath = "Tick",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("StartProcess")})

    Return ToolBarItems
  End Function

  ''' <summary>
  ''' For "StartProcess" the answer is always True whatever flags are set; every other key falls
  ''' through to the base implementation, which decides for keys this class does not define.
  ''' </summary>
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As System.Nullable(Of Boolean)
    Select Case ToolBarItemKey
      Case "StartProcess"
        Return True
      Case Else

        Return MyBase.ShowToolBarTool(ToolBarItemKey)
    End Select
  End Function

#End Region

#Region " Processes "

  ''' <summary>
  ''' Asks the server to calculate individual invoices; the Using block disposes the proxy after the
  ''' awaited call completes or throws. A thrown exception is not caught here and passes to the
  ''' caller, while a failed reply is shown as an error.
  ''' </summary>
  Private Async Function ProcessParentInvoiceCalculateAsync() As Task
    Using Proxy As New DebtorProxy
      Dim Reply As ServerReplyContext
      ' The current Bootstrapper.InTestMode value is forwarded as the server call's only argument,
      ' as in each process method here.
      Reply = Await Proxy.CalculateIndividualInvoicesAsync(Bootstrapper.InTestMode)
      If Reply.Success Then
        BaseViewModel.DisplayMessage("Calculate Non School Invoices", "Process Complete")
      Else
        ' On failure the reply's ErrorContext is passed to the shared error display instead of the
        ' "Process Complete" message.
        BaseViewModel.DisplayErrorMessage("Calculate Non School Invoices", Reply.ErrorContext, True, Nothing)
      End If
    End Using
  End Function

  ''' <summary>
  ''' Asks the server to raise school invoices, with the same proxy, reply and message handling as
  ''' the calculate methods.
  ''' </summary>
  Private Async Function ProcessSchoolInvoiceRaiseAsync() As Task
    Using Proxy As New DebtorProxy
      Dim Reply As ServerReplyContext
      Reply = Await Proxy.RaiseSchoolInvoicesAsync(Bootstrapper.InTestMode)
      If Reply.Success Then
        BaseViewModel.DisplayMessage("Process School Invoices", "Process Complete")
      Else
        BaseViewModel.DisplayErrorMessage("Process School Invoices", Reply.ErrorContext, True, Nothing)
      End If
    End Using
  End Function

  ''' <summary>
  ''' Calculation of school invoices uses the same "Process School Invoices" title as raising them,
  ''' so both operations show identical completion and error titles.
  ''' </summary>
  Private Async Function ProcessSchoolInvoiceCalculateAsync() As Task
    Using Proxy As New DebtorProxy
      Dim Reply As ServerReplyContext
      Reply = Await Proxy.CalculateSchoolInvoicesAsync(Bootstrapper.InTestMode)
      If Reply.Success Then
        BaseViewModel.DisplayMessage("Process School Invoices", "Process Complete")
      Else
        BaseViewModel.DisplayErrorMessage("Process School Invoices", Reply.ErrorContext, True, Nothing)
      End If
    End Using
  End Function

  ''' <summary>
  ''' Runs debtor reminder notifications on the server through DebtorProxy and reports the outcome
  ''' under its own title.
  ''' </summary>
  Private Async Function ProcessDebtorReminderNotificationsAsync() As Task
    Using Proxy As New DebtorProxy
      Dim Reply As ServerReplyContext
      Reply = Await Proxy.ProcessDebtorReminderNotificationsAsync(Bootstrapper.InTestMode)
      If Reply.Success Then
        BaseViewModel.DisplayMessage("Process Debtor Reminder Notifications", "Process Complete")
      Else
        BaseViewModel.DisplayErrorMessage("Process Debtor Reminder Notifications", Reply.ErrorContext, True, Nothing)
      End If
    End Using
  End Function

  ''' <summary>
  ''' Absence notifications are also routed through DebtorProxy; success shows "Process Complete"
  ''' and failure shows the reply's error context.
  ''' </summary>
  Private Async Function ProcessAbsenceNotificationsAsync() As Task
    Using Proxy As New DebtorProxy
      Dim Reply As ServerReplyContext
      Reply = Await Proxy.ProcessAbsenceNotificationsAsync(Bootstrapper.InTestMode)
      If Reply.Success Then
        BaseViewModel.DisplayMessage("Process Absence Notifications", "Process Complete")
      Else
        BaseViewModel.DisplayErrorMessage("Process Absence Notifications", Reply.ErrorContext, True, Nothing)
      End If
    End Using
  End Function

#End Region

End Class
