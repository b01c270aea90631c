' Shows a dialog that lists contact activity journal entries, filtered by activity type, status
' and a From/To date range. The class owns a Contact_ActivityJournalViewModelCollection, created
' in InitialiseViewModel, and passes toolbar definitions, tool visibility and commands on to it
' after its own base handling. The type and status setters write their key into the collection.
' Every filter setter starts LoadJournalListAsync on a thread-pool task, which reloads the
' collection for the current date range. InitialiseViewModel must run before the data load,
' toolbar or command members, because each of those uses the collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class BusManJournalViewModel
    Inherits DialogViewModel

    Public Property Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection

#Region " Layout & Spacing Parameters "

    ''' <summary>
    ''' Backing list for FilterList, built on its first read. It holds five type/caption pairs with
    ''' All first. Captions come from XperiosLanguage, with the English text as the fallback.
    ''' </summary>
    Public Property m_FilterList As List(Of KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))
    Public ReadOnly Property FilterList As List(Of KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))
        Get
            ' The list is built only once, so later reads return the same instance, with captions
            ' from the language in force at first access.
            If m_FilterList Is Nothing Then
                m_FilterList = New List(Of KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))
                m_FilterList.Add(New KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)(ContactActivityModel.ContactActivityTypeEnum.All, XperiosLanguage.GetLanguageString("All", "All")))
                m_FilterList.Add(New KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)(ContactActivityModel.ContactActivityTypeEnum.Email, XperiosLanguage.GetLanguageString("EmailSent", "Emails Sent")))
                m_FilterList.Add(New KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)(ContactActivityModel.ContactActivityTypeEnum.SMS, XperiosLanguage.GetLanguageString("SMSSent", "SMS Sent")))
                m_FilterList.Add(New KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)(ContactActivityModel.ContactActivityTypeEnum.SecureMessage, XperiosLanguage.GetLanguageString("SecureMessage", "Secure Message")))
                m_FilterList.Add(New KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)(ContactActivityModel.ContactActivityTypeEnum.Note, XperiosLanguage.GetLanguageString("Note", "Note")))
            End If
            Return m_FilterList
        End Get
    End Property

    Public ReadOnly Property ContactActivityType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactActivityType_Label", "Contact Activity Type")
        End Get
    End Property

    ''' <summary>
    ''' Keys are one-letter status codes that are handed to the collection as FilterStatus. "A"
    ''' pairs with the All caption and comes first, so it is the default at the
    ''' m_SelectedStatusFilter initialiser.
    ''' </summary>
    Public Property m_StatusFilterList As List(Of KeyValuePair(Of String, String))
    Public ReadOnly Property StatusFilterList As List(Of KeyValuePair(Of String, String))
        Get
            If m_StatusFilterList Is Nothing Then
                m_StatusFilterList = New List(Of KeyValuePair(Of String, String))
                m_StatusFilterList.Add(New KeyValuePair(Of String, String)("A", XperiosLanguage.GetLanguageString("All", "All")))
                m_StatusFilterList.Add(New KeyValuePair(Of String, String)("S", XperiosLanguage.GetLanguageString("Success", "Success")))
                m_StatusFilterList.Add(New KeyValuePair(Of String, String)("F", XperiosLanguage.GetLanguageString("Failed", "Failed")))
                m_StatusFilterList.Add(New KeyValuePair(Of String, String)("P", XperiosLanguage.GetLanguageString("Processing", "Processing")))
                m_StatusFilterList.Add(New KeyValuePair(Of String, String)("O", XperiosLanguage.GetLanguageString("Other", "Other")))
            End If

            Return m_StatusFilterList
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Status_Label", "Status")
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FromDate_Label", "From")
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("FromDate_ToolTip", "List Journals from this Date")
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ToDate_Label", "To")
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ToDate_ToolTip", "List Journals to this Date")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The collection gets this view model for both constructor arguments. It is created and
    ''' limited to 100 rows per take before MyBase.InitialiseViewModel runs, so it already exists
    ''' when the base class runs.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()

        Contact_ActivityJournalViewModelCollection = New Contact_ActivityJournalViewModelCollection(Me, Me)
        Contact_ActivityJournalViewModelCollection.ViewIsActive = True
        Contact_ActivityJournalViewModelCollection.Take = 100

        MyBase.InitialiseViewModel()

    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()

        ' The base call fills ToolBarItems. The collection's own items are then merged in, and the
        ' combined list is returned.
        MergeToolbars(ToolBarItems, Contact_ActivityJournalViewModelCollection.DefineMenuToolBar)

        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' The two-argument If returns the base answer when it has a value and asks the collection
        ' only when the base returns Nothing. A base False therefore hides a tool even if the
        ' collection would show it.
        Return If(MyBase.ShowToolBarTool(ToolBarItemKey), Contact_ActivityJournalViewModelCollection.ShowToolBarTool(ToolBarItemKey))

    End Function

    ''' <summary>
    ''' m_SelectedFilter already starts as FilterList(0). So when ChangePropertyValue reports no
    ''' change, the assignment below starts no load, and the explicit LoadJournalListAsync call does
    ''' the first load.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Await Contact_ActivityJournalViewModelCollection.InitialiseDataloadAsync

        SelectedFilter = FilterList.FirstOrDefault

        Await LoadJournalListAsync()

        Return Await MyBase.InitialiseDataloadAsync

    End Function

    ''' <summary>
    ''' A semaphore with a count of one serialises loads, while m_LoadVersion counts load requests
    ''' so that stale ones can be dropped.
    ''' </summary>
    Private ReadOnly m_LoadLock As New System.Threading.SemaphoreSlim(1, 1)
    Private m_LoadVersion As Integer

    Public Async Function LoadJournalListAsync() As Task

        ' Loads run one at a time. A load that a newer request has overtaken is skipped.
        Dim Version As Integer = System.Threading.Interlocked.Increment(m_LoadVersion)
        ' Each call takes its version number before waiting for the lock. For example, requests 1,
        ' 2 and 3 may queue while a load is running. When 1 and 2 get the lock, the counter
        ' already reads 3, so they return, and only 3 queries the server.
        Await m_LoadLock.WaitAsync()
        Try
            If Version <> System.Threading.Volatile.Read(m_LoadVersion) Then Return

            ' FromDate and ToDate are read only after the lock is held, so the newest range is
            ' used. The type and status filters were already written into the collection by their
            ' setters.
            Dim Result As ServerReplyContext = Await Contact_ActivityJournalViewModelCollection.InitialLoadForDateRangeAsync(FromDate, ToDate)

            ' On failure an error message is shown and the list is not refreshed. On success the
            ' list is refreshed with the first record current, and the toolbar is refreshed.
            If Not Result.Success Then
                DisplayErrorMessage("Read Journals", Result.ErrorContext, True)
            Else
                Contact_ActivityJournalViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        Finally
            ' Releasing in Finally covers the early Return and any exception; without it, every
            ' later load would wait forever.
            m_LoadLock.Release()
        End Try

    End Function

    ''' <summary>
    ''' The base gets the command first, then the collection. If neither processes it, the
    ''' collection's unprocessed result is returned.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim Result As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If Result.CommandProcessed Then Return Result

        Result = Await Contact_ActivityJournalViewModelCollection.ProcessCommandAsync(Param)
        If Result.CommandProcessed Then Return Result

        Return Result

    End Function

    ''' <summary>
    ''' This initialiser reads FilterList, so the filter list and its language strings are built
    ''' while the object is being constructed.
    ''' </summary>
    Private m_SelectedFilter As KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String) = FilterList(0)
    Public Property SelectedFilter() As KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String)
        Get
            Return m_SelectedFilter
        End Get
        Set(value As KeyValuePair(Of ContactActivityModel.ContactActivityTypeEnum, String))

            ' The type key is written into the collection before the reload is started, so that
            ' load queries the new activity type.
            If ChangePropertyValue(m_SelectedFilter, value) Then
                RaisePropertyChanged("SelectedFilter")
                Contact_ActivityJournalViewModelCollection.ContactActivityType = value.Key

                ' The returned task is not kept, so the setter returns at once while the reload
                ' runs on the thread pool.
                Task.Run(Async Function()

                             Await LoadJournalListAsync()

                         End Function)

            End If

        End Set
    End Property


    ''' <summary>
    ''' The range starts one month before today's midnight, and AddMonths clamps the day. For
    ''' example, a 31st becomes the last day of a shorter previous month.
    ''' </summary>
    Private m_FromDate As Date = Date.Now.Date.AddMonths(-1)
    Public Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(value As Date)

            ' A date change writes nothing into the collection; the range reaches it only through
            ' LoadJournalListAsync.
            If ChangePropertyValue(m_FromDate, value) Then
                RaisePropertyChanged("FromDate")

                Task.Run(Async Function()

                             Await LoadJournalListAsync()

                         End Function)

            End If

        End Set
    End Property


    ''' <summary>
    ''' The range ends at today's date with no time part.
    ''' </summary>
    Private m_ToDate As Date = Date.Now.Date
    Public Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(value As Date)

            If ChangePropertyValue(m_ToDate, value) Then
                RaisePropertyChanged("ToDate")

                Task.Run(Async Function()

                             Await LoadJournalListAsync()

                         End Function)

            End If

        End Set
    End Property


    Private m_SelectedStatusFilter As KeyValuePair(Of String, String) = StatusFilterList(0)
    Public Property SelectedStatusFilter As KeyValuePair(Of String, String)
        Get
            Return m_SelectedStatusFilter
        End Get
        Set(value As KeyValuePair(Of String, String))

            ' Only a real change raises the notification, writes the status code into FilterStatus
            ' and starts a reload.
            If ChangePropertyValue(m_SelectedStatusFilter, value) Then
                RaisePropertyChanged("SelectedStatusFilter")
                Contact_ActivityJournalViewModelCollection.FilterStatus = value.Key

                Task.Run(Async Function()

                             Await LoadJournalListAsync()

                         End Function)

            End If

        End Set
    End Property

End Class
