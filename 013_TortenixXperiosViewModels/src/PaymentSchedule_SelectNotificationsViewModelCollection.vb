' Loads payment schedule notification records from the server through PaymentScheduleProxy and
' holds them as a list of item view models, along with localised column labels and the grid and
' export state that IExcelViewModel requires. GetItemsAsync fetches the reply and passes it to
' LoadListAsync, which rebuilds VmList only when the reply succeeded and refreshes the collection
' state either way. Both constructors set their configuration before InitialiseViewModel runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

'*******************************************************************************
'►** PaymentSchedule_SelectNotifications ViewModel Collection
'*******************************************************************************
Public Class PaymentSchedule_SelectNotificationsViewModelCollection
  Inherits ListBaseViewModelCollection(Of PaymentSchedule_SelectNotificationsViewModel)
  Implements IExcelViewModel

  'Data Grid Properties
  Private m_DataGridUID As String
  ''' <summary>
  ''' Index of the record being exported, kept with DataGridUID for the IExcelViewModel export.
  ''' </summary>
  Private m_CurrentExportRecord As Integer

  '============================================================================
  '►Initialisation
  Public Sub New()
    'Initialise Root Viewmodel
    IsDependancyViewModel = False
    ' Called last so initialisation sees the root flag set just above.
    InitialiseViewModel()
  End Sub
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
    'Initialise Root Viewmodel
    SetRootViewModel(RootViewModel)
    ' Root and parent are assigned before InitialiseViewModel so the setup can be based on them.
    Me.ParentViewModel = ParentViewModel

    'Setup collection based on root and parept confirguration
    ComplexViewModel = False
    InitialiseViewModel()
  End Sub
  '----------------------------------------------------------------------------
  Public Function Add(ByVal PaymentSchedule_SelectNotificationsModel As PaymentSchedule_SelectNotificationsModel) As PaymentSchedule_SelectNotificationsViewModel
    ' Builds the item view model exactly as LoadListAsync does, with this collection and True, and
    ' returns it to the caller.
    Return New PaymentSchedule_SelectNotificationsViewModel(Me, True) With {.ItemModel = PaymentSchedule_SelectNotificationsModel}
  End Function

  '============================================================================
  '►Properties
  Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
    Set(value As String)
      ' PropertyChanged is raised only when ChangePropertyValue reports a change, so assigning the
      ' same UID again notifies nobody.
      If ChangePropertyValue(m_DataGridUID, value) Then RaisePropertyChanged("DataGridUID")
    End Set
    Get
      Return m_DataGridUID
    End Get
  End Property
  Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
    Set(value As Integer)
      If ChangePropertyValue(m_CurrentExportRecord, value) Then RaisePropertyChanged("CurrentExportRecord")
    End Set
    Get
      Return m_CurrentExportRecord
    End Get
  End Property
  ''' <summary>
  ''' Delegate supplied from outside that returns the filtered rows as a list of objects.
  ''' </summary>
  Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

  '============================================================================
  '-►Field ColumnLabels
  Public ReadOnly Property FirstName_ColLabel As String
    Get
      ' Labels are looked up on every read, passing the key first and default text second; some
      ' defaults repeat the key exactly, such as CardTransRef.
      Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
    End Get
  End Property
  Public ReadOnly Property LastName_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
    End Get
  End Property
  Public ReadOnly Property Email_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Email", "Email")
    End Get
  End Property
  Public ReadOnly Property CardTransRef_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("CardTransRef", "CardTransRef")
    End Get
  End Property
  Public ReadOnly Property CustomerRef_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("CustomerRef", "CustomerRef")
    End Get
  End Property
  Public ReadOnly Property ScheduleDate_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("ScheduleDate", "ScheduleDate")
    End Get
  End Property
  Public ReadOnly Property Attempts_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("Attempts", "Attempts")
    End Get
  End Property
	Public ReadOnly Property Last4Digits_ColLabel As String
		Get
      Return XperiosLanguage.GetLanguageString("Last4Digits", "Last4Digits")
		End Get
	End Property
  Public ReadOnly Property DueDate_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("DueDate", "Due Date")
    End Get
  End Property

  '============================================================================
  '►Methods
  Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectNotificationsModel))
    ' UseMaster is passed through to the proxy; the reply is returned even when it failed, so
    ' callers can check Success themselves.
    Dim ServerReply = Await New PaymentScheduleProxy(UseMaster).SelectNotificationsAsync
    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  '============================================================================
  '►Private Methods
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of PaymentSchedule_SelectNotificationsModel)) As Task
    If ServerReply.Success Then
      ' Clearing happens only on success, so a failed reply leaves the previous items in place.
      Call VmList.Clear()
      For Each Item In ServerReply.ModelList
        ' Each item's data load is awaited before the next item is built, so items initialise one
        ' at a time in the order the server returned them.
        Await New PaymentSchedule_SelectNotificationsViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync
      Next
      RaisePropertyChanged("VmList")
    End If

    'Update the collection state property
    RefreshCollectionList()
  End Function


End Class
