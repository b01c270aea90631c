Imports System.Threading
Imports Tortenix.Xperios.Models

''' <summary>
''' What ProcessCommandAsync's CommandParameterModel path works with: its command names, the
''' token of the latest refresh and the list's filter kept between refreshes.
''' </summary>
Partial Public Class PupilActivityViewModelCollection

    Public Const PrepareBulkSMSCommand As String = "PrepareBulkSMS"
    Public Const PrepareCommunicationCommand As String = "PrepareCommunication"
    Public Const PrintCommand As String = "Print"
    Public Const ExportExcelCommand As String = "ExportToExcel"
    Public Const UpDateResources As String = "UpDateResources"

    ''' <summary>
    ''' The token of the latest refresh (a new one each Refresh).
    ''' </summary>
    Private CancelToken As New CancellationTokenSource()

    ''' <summary>
    ''' The filter last saved (ProcessSaveCurrentFilter), and whether the list's filter differs from it.
    ''' </summary>
    Private m_SavedFilter As String = DefaultFilter
    Private m_FilterChanged As Boolean

    ''' <summary>
    ''' The time the list is positioned at after its resources are updated: the date selected for
    ''' providing them.
    ''' </summary>
    Public ReadOnly Property ActivityTime As Date
        Get
            Return ProvidedSelectedDate
        End Get
    End Property

    ''' <summary>
    ''' The list's activities shown again from what it holds, the first one current; False when the
    ''' refresh was cancelled before it ran.
    ''' </summary>
    Private Function ProcessReloadActivities(Token As CancellationToken) As Boolean
        If Token.IsCancellationRequested Then Return False
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecordSelected)
        Return True
    End Function

    ''' <summary>
    ''' Sets and returns whether the list's filter differs from the one last saved.
    ''' </summary>
    Private Function CheckFilter() As Boolean
        m_FilterChanged = (Filter <> m_SavedFilter)
        Return m_FilterChanged
    End Function

    ''' <summary>
    ''' The filter a refresh came with (the parameter's Value, when it is one) becomes the list's.
    ''' </summary>
    Private Function ProcessSetCurrentFilter(CommandParameter As CommandParameterModel) As Boolean
        If TypeOf CommandParameter.Value Is String Then Filter = CStr(CommandParameter.Value)
        Return True
    End Function

    ''' <summary>
    ''' The list's filter kept as the saved one.
    ''' </summary>
    Private Function ProcessSaveCurrentFilter(CommandParameter As CommandParameterModel) As Boolean
        m_SavedFilter = Filter
        m_FilterChanged = False
        Return True
    End Function

    ''' <summary>
    ''' A message in the given mode prepared for the selected activities' debtors
    ''' (SendMessageAsync, which shows it when ready).
    ''' </summary>
    Private Function PrepareBulkSMS(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum, Token As CancellationToken) As Boolean
        Dim Preparing As Task = SendMessageAsync(CommunicationMode)
        Return True
    End Function

    ''' <summary>
    ''' The list marked as changed.
    ''' </summary>
    Private Function SetChanged() As Boolean
        Modified = True
        Return True
    End Function

    ''' <summary>
    ''' The list's title (its menu item's description) set to the parameter's Value; False when
    ''' the list has no menu item or no title came.
    ''' </summary>
    Private Function UpdateCollectionTitle(CommandParameter As CommandParameterModel) As Boolean
        If MenuItem Is Nothing OrElse CommandParameter.Value Is Nothing Then Return False
        MenuItem.FullDesc = CStr(CommandParameter.Value)
        RaisePropertyChanged(NameOf(MenuItem))
        Return True
    End Function

    ''' <summary>
    ''' The activity whose outcome changed (the parameter's Value, else the current one) shown
    ''' again in the list as its current row; False when there is none.
    ''' </summary>
    Private Function ProcessActivityOutcome(CommandParameter As CommandParameterModel) As Boolean
        Dim Activity = If(TryCast(CommandParameter.Value, IPupilActivityViewModel), CurrentListViewModel)
        If Activity Is Nothing Then Return False
        RefreshCollectionList(Activity)
        Return True
    End Function

    ''' <summary>
    ''' The hires' resources read again (LoadLookupHiresAsync).
    ''' </summary>
    Private Async Function ProcessResources(CommandParameter As CommandParameterModel) As Task(Of Boolean)
        Return (Await LoadLookupHiresAsync(False, Nothing)).Success
    End Function

    ''' <summary>
    ''' The first activity shown on or after the given time made current.
    ''' </summary>
    Private Async Function CalculatePosition(Time As Date) As Task
        Dim Activity = VmFilteredList.Where(Function(x) x.ActivityDate >= Time).OrderBy(Function(x) x.ActivityDate).FirstOrDefault()
        If Activity IsNot Nothing Then Await SetCurrentListItemAsync(Activity)
    End Function

End Class
