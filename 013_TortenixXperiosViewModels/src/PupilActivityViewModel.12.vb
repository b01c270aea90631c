' Expanding any of three summary panels (pupil, debtor, booker) loads the matching lookup view
' model in the background. Each expansion setter updates its backing field and, when set to True,
' starts a Task.Run that calls the matching LoadLookup...Async method. Those methods reuse a view
' model already held, or take it from the root contact view model when the parent collection says
' so. Otherwise they build one from the stored ID, fetch its lookup item, and either show an error
' or raise a change notification. ProcessLoadJournalAsync builds and loads the contact's activity
' journal, then marks it loaded.
#Region " Imports "

Imports Microsoft.VisualBasic.CompilerServices.ProjectData

#End Region

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel


#Region "Properties"

#Region "PupilSummary Properties"
    Public Property PupilSummary_IsExpanded() As Boolean
        Get
            Return m_PupilSummary_IsExpanded
        End Get
        Set(ByVal value As Boolean)
            If (ChangePropertyValue(m_PupilSummary_IsExpanded, value)) Then
                ' Unlike the debtor and booker setters, this one raises the notification only when
                ' expanding, so a collapse changes the field without notifying.
                If value Then
                    RaisePropertyChanged(NameOf(PupilSummary_IsExpanded))

                    'Load the Pupil ViewModel
                    Task.Run(Async Function() As Task
                                 ' The task is not awaited, so the setter returns at once and the
                                 ' returned ServerReplyContext is discarded. The view learns of
                                 ' the result only through the RaisePropertyChanged calls inside
                                 ' the load method.
                                 Await LoadLookupPupilAsync()
                             End Function)
                End If
            End If
        End Set
    End Property
#End Region


#Region "DebtorSummary Properties"
    Public Property DebtorSummary_IsExpanded() As Boolean
        Get
            Return m_DebtorSummary_IsExpanded
        End Get
        Set(ByVal value As Boolean)
            ' The If body runs only when ChangePropertyValue returns True, so setting the same
            ' value twice starts no second load.
            If ChangePropertyValue(m_DebtorSummary_IsExpanded, value) Then
                RaisePropertyChanged(NameOf(DebtorSummary_IsExpanded))

                If value Then
                    'Load the Debtor ViewModel
                    Task.Run(Async Function() As Task
                                 Await LoadLookupDebtorAsync()
                             End Function)
                End If
            End If

        End Set
    End Property

#End Region

#Region "BookerSummary Properties"

    Public Property BookerSummary_IsExpanded() As Boolean
        Get
            Return m_BookerSummary_IsExpanded
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_BookerSummary_IsExpanded, value) Then
                RaisePropertyChanged(NameOf(BookerSummary_IsExpanded))

                If value Then
                    'Load the BOOKER ViewModel
                    Task.Run(Async Function() As Task
                                 Await LoadLookupBookerAsync()
                             End Function)
                End If
            End If

        End Set
    End Property

#End Region
#End Region 'Properties to Work out if the lookup has been loaded


    ''' <summary>
    ''' ServerReply starts as a new context and is replaced only when a lookup is actually fetched.
    ''' If nothing needs loading, the caller gets that untouched new context.
    ''' </summary>
    Public Async Function LoadLookupDebtorAsync() As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupDebtorAsync

        Dim ServerReply As New ServerReplyContext

        'Load the Object which has an Object
        If ParentCollection.ParentViewModelIsDebtor Then
            'Get the Contact ViewModel
            DebtorViewModel = CType(ParentCollection.RootViewModel, ContactViewModel).DebtorViewModel

            'Is the Lookup null?
            If DebtorViewModel.LKDebtorViewModel Is Nothing Then
                ' Fetched only when the contact's debtor view model has no lookup yet, so repeated
                ' expansions do not refetch.
                ServerReply = Await DebtorViewModel.GetLookupItemAsync()

                If Not ServerReply.Success Then
                    DisplayErrorMessage("LoadAsync Debtor Lookup", ServerReply.ErrorContext)
                Else
                    RaisePropertyChanged(NameOf(DebtorViewModel))
                End If
            End If
        End If


        'is the Debtor.Lookup Null
        If DebtorViewModel Is Nothing AndAlso Debtor.GetValueOrDefault(Guid.Empty) <> Guid.Empty Then
            'Contact is not an Debtor
            DebtorViewModel = New DebtorViewModel(IncludeContact:=False, rootViewModel:=RootViewModel, parentViewModel:=Me) With {.ID = Debtor.Value}

            ' Reached only when no debtor view model was obtained above and Debtor holds a
            ' non-empty Guid. For example, if Debtor is Nothing, GetValueOrDefault(Guid.Empty)
            ' yields Guid.Empty and the branch is skipped.
            ServerReply = Await DebtorViewModel.GetLookupItemAsync()

            If Not ServerReply.Success Then
                DisplayErrorMessage("LoadAsync Debtor Lookup", ServerReply.ErrorContext)
            Else
                RaisePropertyChanged(NameOf(DebtorViewModel))
            End If
        End If


        ' When both branches run, this holds the reply from the second fetch.
        Return ServerReply
    End Function



    Public Async Function LoadLookupBookerAsync() As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.LoadLookupBookerAsync
        Dim ServerReply As New ServerReplyContext

        ' The guard reads the backing field while the fetch below goes through the BookerViewModel
        ' property. Once created, the view model is not rebuilt on a later expansion, even if its
        ' lookup failed.
        If m_BookerViewModel Is Nothing AndAlso Booker.GetValueOrDefault(Guid.Empty) <> Guid.Empty Then
            m_BookerViewModel = New BookerViewModel(IncludeContact:=False, rootViewModel:=RootViewModel, parentViewModel:=Me) With {.ID = Booker.Value}

            ServerReply = Await BookerViewModel.GetLookupItemAsync()

            If Not ServerReply.Success Then
                DisplayErrorMessage("LoadAsync Booker Lookup", ServerReply.ErrorContext)
            Else
                RaisePropertyChanged(NameOf(BookerViewModel))
            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Unlike the debtor and booker loaders, this method carries no Implements clause.
    ''' </summary>
    Public Async Function LoadLookupPupilAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        'Load the Object which has an Object
        If ParentCollection.ParentViewModelIsPupil Then
            'Get the Contact ViewModel
            PupilViewModel = CType(ParentCollection.RootViewModel, ContactViewModel).PupilViewModel

        End If


        'is the Pupil.Lookup Null
        If PupilViewModel Is Nothing AndAlso PupilID.GetValueOrDefault(Guid.Empty) <> Guid.Empty Then
            'Contact is not an Pupil
            PupilViewModel = New PupilViewModel(IncludeContact:=False, rootViewModel:=RootViewModel, parentViewModel:=Me) With {.ID = PupilID.Value, .ShowContactInfomation = True}

            ServerReply = Await PupilViewModel.GetLookupItemAsync()

            If Not ServerReply.Success Then
                DisplayErrorMessage("LoadAsync pupil Lookup", ServerReply.ErrorContext)
            Else
                RaisePropertyChanged(NameOf(PupilViewModel))
            End If
            ' Called after the fetch whether it succeeded or failed.
            PropertyModified(Of PupilViewModel)(NameOf(PupilViewModel), Nothing, True)
        End If

        Return ServerReply
    End Function


    ''' <summary>
    ''' InitialiseDataloadAsync must finish before InitialLoadForContactIDAsync runs.
    ''' Contact_ActivityJournalLoaded is set only after both awaits complete, so if either throws,
    ''' the flag keeps its earlier value.
    ''' </summary>
    Protected Friend Async Function ProcessLoadJournalAsync(ContactID As Guid) As Task

        'Initialise the Contact Activity Journal
        Contact_ActivityJournalViewModelCollection = New Contact_ActivityJournalViewModelCollection(rootViewModel:=RootViewModel, parentViewModel:=Me)
        Await Contact_ActivityJournalViewModelCollection.InitialiseDataloadAsync()

        Await Contact_ActivityJournalViewModelCollection.InitialLoadForContactIDAsync(ContactID)

        'Once loaded update the parent collection
        Contact_ActivityJournalLoaded = True

    End Function


End Class
