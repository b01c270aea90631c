' Supplies the rows for a contact search box and loads them from the server on demand. Reading
' VMFilteredLK while VMLK is Nothing starts a background load. LoadLargeTableLKRecordsAsync turns
' the typed text (LKFilter), the Include* category toggles, the individual/organisation switches,
' the archive setting and the user's area into query predicates. GetLookupItemsAsync sends them
' through a ContactProxy and fills VMLK. Each load finishes by auto-selecting a row or raising a
' change notice for VMFilteredLK, which makes the binding read the list again. Setting VMLK to
' Nothing, as the filter and category setters do, is the shared signal that the next read must
' reload.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Contact lookup collection. A loaded list with no matches is an empty collection, while Nothing
''' means the data still has to be fetched.
''' </summary>
Public Class LKContactViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing store for VMLK. Nothing means not loaded; an empty collection means loaded with no
    ''' results, so no reload is started.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKContactViewModel)

    ''' <summary>
    ''' Returns the rows to show, or Nothing while data is missing or loading. The first read starts
    ''' the load and returns Nothing. The load then raises a change notice for VMFilteredLK, so the
    ''' binding reads again and gets the list.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKContactViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' Keeps reads that arrive during a running load from starting a second one;
                    ' they get Nothing until it completes.
                    If GettingData Then
                        Return Nothing
                    End If
                    GettingData = True
                    ' Fire-and-forget: the getter returns Nothing at once and the task fills VMLK
                    ' later on a worker thread.
                    Task.Run(Async Function()
                                 Try
                                     ' Text of 36 characters with a hyphen at index 8 is taken as
                                     ' a hyphenated GUID and matched exactly on ContactID. It is
                                     ' lowercased and its single quotes are doubled before being
                                     ' embedded in the predicate.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("ContactID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     Else
                                         ' The category search returns False only when its server
                                         ' call fails. Only then is a plain ContactName prefix
                                         ' search tried, and only if at least 3 characters were
                                         ' typed.
                                         If Await LoadLargeTableLKRecordsAsync() = False Then
                                             If LKFilter.Length >= 3 Then
                                                 Await LoadLookupItemsAsync("ContactName like '" & LKFilter.Replace("'", "''") & "%'")
                                             End If
                                         End If
                                         GettingData = False
                                     End If
                                 Finally
                                     ' The Finally clears the flag even when the load throws, so a
                                     ' later read can try again.
                                     GettingData = False
                                 End Try
                             End Function)
                    Return Nothing
                End If
                ' GetFilteredLKList returns Nothing only when VMLK is Nothing. The archive-based
                ' Take fallbacks below apply only in that case.
                Dim lst As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                If lst IsNot Nothing Then
                    Return lst
                End If
                ' With archives included, the first LookupTakeNo rows are returned unfiltered;
                ' otherwise archived rows are dropped before taking.
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception

            End Try
            ' Reached only after an exception in the getter was caught.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Replacing the collection moves the CollectionChanged subscription from the old instance to
    ''' the new one, so a discarded collection no longer reports to ListChanged.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKContactViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Finds the first loaded row with this ID and tells it to refresh through LookupChanged("").
    ''' Does nothing when the list is not loaded or the ID is absent.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        Dim item As LKContactViewModel = (From c As LKContactViewModel In VMLK Where c.ID = ID).FirstOrDefault
        If item IsNot Nothing Then
            item.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Clearing VMLK makes the next read of VMFilteredLK start a fresh load using the new LKFilter.
    ''' </summary>
    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    ''' <summary>
    ''' ExcludeList starts as an empty list rather than Nothing, and the additional filter area
    ''' starts shown and switched on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ExcludeList = New List(Of Guid)()
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub

    ''' <summary>
    ''' Each label reads a localized string, falling back to the English text given as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Bookers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Bookers_Label", "Bookers")
        End Get
    End Property

    Public ReadOnly Property Centres_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Centres_Label", "Centres")
        End Get
    End Property

    Public ReadOnly Property Debtors_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Debtors_Label", "Debtors")
        End Get
    End Property


    Public ReadOnly Property Pupils_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Pupils_Label", "Pupils")
        End Get
    End Property

    Public ReadOnly Property Repairers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Repairers_Label", "Repairers")
        End Get
    End Property

    Public ReadOnly Property TeachersFilter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TeachersFilter_Label", "Teachers")
        End Get
    End Property

    Public ReadOnly Property Schools_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Schools_Label", "Schools")
        End Get
    End Property

    Public ReadOnly Property Users_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Users_Label", "Users")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the labels above, this returns a fixed English string without a language lookup.
    ''' </summary>
    Public ReadOnly Property SelectVenue_ToolTip As String
        Get
            Return "Select the required Venue"
        End Get
    End Property

    ''' <summary>
    ''' Resets all eight category flags through their backing fields, not the property setters. VMLK
    ''' is therefore cleared once instead of once per flag, and each flag's change notice is raised
    ''' afterwards.
    ''' </summary>
    Public Overrides Sub ShowFilterChanged()
        m_IncludeBookers = False
        m_IncludeCentres = False
        m_IncludeDebtors = False
        m_IncludePupils = False
        m_IncludeRepairers = False
        m_IncludeSchools = False
        m_IncludeTeachers = False
        m_IncludeUsers = False
        VMLK = Nothing
        RaisePropertyChanged("vmFilteredLK")
        RaisePropertyChanged("IncludeBookers")
        RaisePropertyChanged("IncludeCentres")
        RaisePropertyChanged("IncludeDebtors")
        RaisePropertyChanged("IncludePupils")
        RaisePropertyChanged("IncludeRepairers")
        RaisePropertyChanged("IncludeSchools")
        RaisePropertyChanged("IncludeTeachers")
        RaisePropertyChanged("IncludeUsers")
    End Sub

    ''' <summary>
    ''' Returns VMLK ordered by SortName alone, so the section 0 and section 1 rows from
    ''' GetLookupItemsAsync are merged alphabetically. Under a communications parent the rows are
    ''' also narrowed by mode: Email keeps organisations and individuals with either email address.
    ''' Sms keeps organisations and individuals with either mobile number. Mailshots keeps
    ''' individuals only. Any other mode leaves the list as is.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        If VMLK Is Nothing Then
            Return Nothing
        End If
        Dim lst = VMLK.Where(Function(x) 1 = 1).OrderBy(Function(x) x.SortName)
        If ParentCommunicationsViewModel IsNot Nothing Then
            Select Case ParentCommunicationsViewModel.CommunicationMode
                Case CommunicationsViewModel.CommunicationModeEnum.Email
                    lst = lst.Where(Function(x) x.Individual = False OrElse x.Email <> "" OrElse x.WorkEmail <> "").OrderBy(Function(x) x.SortName)
                Case CommunicationsViewModel.CommunicationModeEnum.Sms
                    lst = lst.Where(Function(x) x.Individual = False OrElse x.Mobile1 <> "" OrElse x.Mobile2 <> "").OrderBy(Function(x) x.SortName)
                Case CommunicationsViewModel.CommunicationModeEnum.Mailshots
                    lst = lst.Where(Function(x) x.Individual = True).OrderBy(Function(x) x.SortName)
                Case Else
            End Select
        End If
        Return lst
    End Function

    ''' <summary>
    ''' Returns the same text whatever ControlName is passed.
    ''' </summary>
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "To find a Contact enter the Organisation Name or Last Name, or the start of First and Last name separated by a space, or the Email or Tel. Number or Post Code.  You can also click on the Filter button to filter the type of contacts displayed"
    End Function

    ''' <summary>
    ''' The previous selection is captured before the base setter runs. Both the old and the new
    ''' contact then re-raise their selection-dependent properties, so each updates its selected
    ''' state and button visibility.
    ''' </summary>
    Public Overrides Property CurrentLKModel As ILKBaseViewModel
        Get
            Return MyBase.CurrentLKModel
        End Get
        Set(tc As ILKBaseViewModel)
            Dim lastContact As ILKBaseViewModel = CurrentLKModel
            MyBase.CurrentLKModel = tc
            If MyBase.CurrentLKModel IsNot Nothing Then
                CurrentLKModel.RaisePropertyChanged("IsContactSelected")
                CurrentLKModel.RaisePropertyChanged("EmailButtonVisible")
                CurrentLKModel.RaisePropertyChanged("WorkEmailButtonVisible")
                CurrentLKModel.RaisePropertyChanged("Mobile1ButtonVisible")
                CurrentLKModel.RaisePropertyChanged("Mobile2ButtonVisible")
            End If
            If lastContact IsNot Nothing Then
                lastContact.RaisePropertyChanged("IsContactSelected")
                lastContact.RaisePropertyChanged("EmailButtonVisible")
                lastContact.RaisePropertyChanged("WorkEmailButtonVisible")
                lastContact.RaisePropertyChanged("Mobile1ButtonVisible")
                lastContact.RaisePropertyChanged("Mobile2ButtonVisible")
            End If
            '' Load associations only if not called from Associations.

            If LoadAssociationsOnItemSelected = True AndAlso tc IsNot Nothing Then
                ' Loads the new contact's associations in the background; the setter returns
                ' before the load finishes. Inside the task tc is converted to LKContactViewModel.
                Task.Run(Async Function()
                             Dim Lk As LKContactViewModel = tc
                             Await Lk.GetContactsAssociationsListAsync()
                         End Function)
            End If
        End Set
    End Property

    Private m_IncludeBookers As Boolean
    ''' <summary>
    ''' Like the other category toggles, this acts only when ChangePropertyValue reports a real
    ''' change. It then clears VMLK and notifies VMFilteredLK, so the next read reloads with the new
    ''' category clauses.
    ''' </summary>
    Public Property IncludeBookers As Boolean
        Get
            Return m_IncludeBookers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeBookers, value, "") Then
                RaisePropertyChanged("IncludeBookers")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property


    Private m_IncludeCentres As Boolean
    Public Property IncludeCentres As Boolean
        Get
            Return m_IncludeCentres
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeCentres, value, "") Then
                RaisePropertyChanged("IncludeCentres")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property


    Private m_IncludeDebtors As Boolean
    Public Property IncludeDebtors As Boolean
        Get
            Return m_IncludeDebtors
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeDebtors, value, "") Then
                RaisePropertyChanged("IncludeDebtors")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludePupils As Boolean
    Public Property IncludePupils As Boolean
        Get
            Return m_IncludePupils
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludePupils, value, "") Then
                RaisePropertyChanged("IncludePupils")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeRepairers As Boolean
    Public Property IncludeRepairers As Boolean
        Get
            Return m_IncludeRepairers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeRepairers, value, "") Then
                RaisePropertyChanged("IncludeRepairers")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeSchools As Boolean
    Public Property IncludeSchools As Boolean
        Get
            Return m_IncludeSchools
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeSchools, value, "") Then
                RaisePropertyChanged("IncludeSchools")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeTeachers As Boolean
    Public Property IncludeTeachers As Boolean
        Get
            Return m_IncludeTeachers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeTeachers, value, "") Then
                RaisePropertyChanged("IncludeTeachers")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property


    Private m_IncludeUsers As Boolean
    Public Property IncludeUsers As Boolean
        Get
            Return m_IncludeUsers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeUsers, value, "") Then
                RaisePropertyChanged("IncludeUsers")
                VMLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    Private m_IncludeIndividuals As Boolean = True
    ''' <summary>
    ''' Defaults to True. Unlike the category toggles, its setter does not clear VMLK, so a change
    ''' takes effect only when a reload is triggered some other way.
    ''' </summary>
    Public Property IncludeIndividuals As Boolean
        Get
            Return m_IncludeIndividuals
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeIndividuals, value, "") Then
                RaisePropertyChanged("IncludeIndividuals")
            End If
        End Set
    End Property

    Private m_IncludeOrganisations As Boolean = True
    ''' <summary>
    ''' Defaults to True and, like IncludeIndividuals, takes effect only at the next reload.
    ''' </summary>
    Public Property IncludeOrganisations As Boolean
        Get
            Return m_IncludeOrganisations
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeOrganisations, value, "") Then
                RaisePropertyChanged("IncludeOrganisations")
            End If
        End Set
    End Property

    Private _ExcludeList As List(Of Guid)
    Public Property ExcludeList As List(Of Guid)
        Get
            Return _ExcludeList
        End Get
        Set(value As List(Of Guid))
            _ExcludeList = value
        End Set
    End Property

    Private m_CommunicationsViewModel As CommunicationsViewModel
    ''' <summary>
    ''' When set, GetFilteredLKList narrows rows by the parent's communication mode. Setting it
    ''' raises no change notice for VMFilteredLK.
    ''' </summary>
    Public Property ParentCommunicationsViewModel As CommunicationsViewModel
        Get
            Return m_CommunicationsViewModel
        End Get
        Set(value As CommunicationsViewModel)
            If ChangePropertyValue(m_CommunicationsViewModel, value, "") Then
                RaisePropertyChanged("ParentCommunicationsViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whether to Load Assocaitions along when Contact is selected.
    ''' Added to handle the Client side as well.
    ''' </summary>
    ''' <remarks>
    ''' In Server side, Contact's association are not loaded in the viewmodel
    ''' So, sending in Contact id was Okay.
    ''' But in Client side, Contact is supplied with all its data.
    ''' So, "Send" button process was initiated even when the contact data was
    ''' still being loaded.
    ''' </remarks>
    Private m_LoadAssociationsOnItemSelected As Boolean
    Public Property LoadAssociationsOnItemSelected As Boolean
        Get
            Return m_LoadAssociationsOnItemSelected
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_LoadAssociationsOnItemSelected, value, "") Then
                RaisePropertyChanged(NameOf(LoadAssociationsOnItemSelected))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has parent control changed the AllocateToUsers property
    ''' </summary>
    ''' <remarks>
    ''' When TRUE, will show only Users that pass the parent Issue's
    ''' CorrectionRootUser filter list.
    ''' </remarks>
    Private m_AllocateToUsers As Boolean
    ''' <summary>
    ''' Raises a change notice for VMFilteredLK without clearing VMLK, so the loaded rows are read
    ''' again rather than fetched again.
    ''' </summary>
    Public Property AllocateToUsers As Boolean
        Get
            Return m_AllocateToUsers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllocateToUsers, value, "") Then
                RaisePropertyChanged("AllocateToUsers")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has Partent control changed the AllocateToTeachers property
    ''' </summary>
    ''' <remarks>
    ''' When True, will show Teachers that have membership in the
    ''' "Issue Members" group.
    ''' </remarks>
    Private m_AllocateToTeachers As Boolean
    ''' <summary>
    ''' Like AllocateToUsers, this asks the binding to re-read the loaded rows without a reload.
    ''' </summary>
    Public Property AllocateToTeachers As Boolean
        Get
            Return m_AllocateToTeachers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllocateToTeachers, value, "") Then
                RaisePropertyChanged("AllocateToTeachers")
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Contains the list of Allowed users that are members of
    ''' the parent issue's CorrectionRootUsers.
    ''' Used to filter when AllocateToUsers is true.
    ''' </summary>
    Private m_ParentIssueUserLKList As List(Of Guid)
    Public Property ParentIssueUserLKList As List(Of Guid)
        Get
            Return m_ParentIssueUserLKList
        End Get
        Set(value As List(Of Guid))
            If ChangePropertyValue(m_ParentIssueUserLKList, value, "") Then
                RaisePropertyChanged("ParentIssueUserLKList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a newly built ServerReplyContext without calling the server; contacts are loaded
    ''' only when VMFilteredLK is first read.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Builds the predicates and loads the contacts. It returns True when the request was handled,
    ''' including a deliberate choice to load nothing (VMLK left as Nothing). It returns False only
    ''' when the server reply fails, which makes the VMFilteredLK getter try its ContactName
    ''' fallback.
    ''' </summary>
    Public Overrides Async Function LoadLargeTableLKRecordsAsync() As Task(Of Boolean)
        Dim Filter As String = ""
        ' Category clauses are built only when the additional filter is off or FilterByType is
        ' set. Each selected category adds a bitmask test on ContactCategory, and the tests are
        ' joined with "or". A category whose RequireFilter setting is on is left out until at
        ' least 3 characters are typed. Example: Bookers and Centres selected,
        ' BookersRequireFilter on, text "ab" gives only "(((ContactCategory & 16) = 16))".
        If ShowAdditionalFilterOff OrElse FilterByType = True Then
            If IncludeBookers = True Then
                If XperiosViewModel.BookersRequireFilter = False OrElse LKFilter.Length >= 3 Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & " & 64 & ") = " & 64 & ")"
                End If
            End If
            If IncludeCentres = True Then
                If Filter <> "" Then
                    Filter = Filter & " or "
                End If
                Filter = Filter & "((ContactCategory & " & 16 & ") = " & 16 & ")"
            End If
            If IncludeDebtors = True Then
                If XperiosViewModel.DebtorsRequireFilter = False OrElse LKFilter.Length >= 3 Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & " & 2 & ") = " & 2 & ")"
                End If
            End If
            If IncludePupils = True Then
                If XperiosViewModel.PupilsRequireFilter = False OrElse LKFilter.Length >= 3 Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & " & 512 & ") = " & 512 & ")"
                End If
            End If
            If IncludeRepairers = True Then
                If Filter <> "" Then
                    Filter = Filter & " or "
                End If
                Filter = Filter & "((ContactCategory & " & 16384 & ") = " & 16384 & ")"
            End If
            If IncludeSchools = True Then
                If XperiosViewModel.SchoolsRequireFilter = False OrElse LKFilter.Length >= 3 Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & " & 8 & ") = " & 8 & ")"
                End If
            End If
            If IncludeTeachers = True Then
                If XperiosViewModel.TeachersRequireFilter = False OrElse LKFilter.Length >= 3 Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & " & 32 & ") = " & 32 & ")"
                End If
            End If
            If IncludeUsers = True Then
                If Filter <> "" Then
                    Filter = Filter & " or "
                End If
                Filter = Filter & "((ContactCategory & " & 1 & ") = " & 1 & ")"
            End If
            If Filter <> "" Then
                Filter = "(" & Filter & ")"
            End If
        End If
        ' Short text (under 3 characters) loads nothing when two conditions both hold. First, no
        ' category is selected, or one of Bookers, Debtors, Pupils, Schools or Teachers is.
        ' Second, every selected category of those five requires a filter. Examples: only Centres
        ' selected loads all centres. Only Schools with SchoolsRequireFilter on loads nothing.
        ' Only Schools with it off loads schools. Nothing selected loads nothing.
        If LKFilter.Length < 3 Then
            If Not (IncludeCentres Or IncludeRepairers Or IncludeUsers) OrElse
                IncludeBookers = True OrElse IncludeDebtors = True OrElse IncludePupils = True OrElse IncludeSchools = True OrElse
                IncludeTeachers = True Then
                If (IncludeSchools = False OrElse XperiosViewModel.SchoolsRequireFilter) AndAlso
                 (IncludeDebtors = False OrElse XperiosViewModel.DebtorsRequireFilter) AndAlso
                 (IncludePupils = False OrElse XperiosViewModel.PupilsRequireFilter) AndAlso
                 (IncludeTeachers = False OrElse XperiosViewModel.TeachersRequireFilter) AndAlso
                 (IncludeBookers = False OrElse XperiosViewModel.BookersRequireFilter) Then
                    VMLK = Nothing
                    Return True
                End If
            End If
        End If
        ' Only one individual clause is applied, and IncludeIndividuals = False is tested first.
        ' With both switches False the result is organisations only.
        Dim IndividualFilter As String = ""
        If IncludeIndividuals = False Then
            IndividualFilter = IndividualFilter & "Individual=False"
        ElseIf IncludeOrganisations = False Then
            IndividualFilter = IndividualFilter & "Individual=True"
        End If
        If IndividualFilter <> "" Then
            If Filter = "" Then
                Filter = IndividualFilter
            Else
                Filter = "(" & Filter & ") and " & IndividualFilter
            End If
        End If
        ' Without archives, a contact is kept if its own row is not archived, or, for each
        ' selected category, if it belongs to that category and its category-specific archive flag
        ' is 0. The opening " (tblContact.Archive = 0" always makes Filter non-empty, so each
        ' category clause is prefixed with " or ".
        If XperiosViewModel.IncludeArchive = False Then
            If Filter <> "" Then
                Filter = Filter & " and"
            End If
            Filter = Filter & " (tblContact.Archive = 0"
            If ShowAdditionalFilterOff OrElse FilterByType = True Then
                If IncludeBookers = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 64)=64 and BookerArchive = 0)"
                End If
                If IncludeCentres = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 16)=16 and CentreArchive = 0)"
                End If
                If IncludeDebtors = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 2)=2 and DebtorArchive = 0)"
                End If
                If IncludePupils = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 512)=512 and PupilArchive = 0)"
                End If
                If IncludeRepairers = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 16384)=16384 and RepairerArchive = 0)"
                End If
                If IncludeSchools = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 8)=8 and SchoolArchive = 0)"
                End If
                If IncludeTeachers = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 32)=32 and TeacherArchive = 0)"
                End If
                If IncludeUsers = True Then
                    If Filter <> "" Then
                        Filter = Filter & " or "
                    End If
                    Filter = Filter & "((ContactCategory & 1)=1 and UserArchive = 0)"
                End If
            End If
            Filter = Filter & ")"
        End If

        '==================================================================================================
        ' Apply Area Filtering if Enabled
        '==================================================================================================
        If XperiosViewModel.ConsoleViewModel.ApplyAreaFilter AndAlso XperiosViewModel.CurrentUserModel.Area IsNot Nothing Then
            ' Basic Area condition for Centre, School, Teacher
            If Filter <> "" Then
                ' The area clause is added only when ApplyAreaFilter is on and the user has an
                ' Area; that Area is embedded as a quoted literal. Contacts are excluded when they
                ' are schools or centres with a different non-null area, or teachers with no other
                ' role and a different area. Bit mask ~56 clears the 8, 16 and 32 bits. Example:
                ' category 33 (teacher plus bit 1) with another teacher area is kept, since (33 &
                ' ~56) = 1. Category 40 (school plus teacher) with another school area is dropped
                ' by the first test.
                Filter = Filter & " and "
            End If

            ' Apply area filtering only to contact types that have Area fields
            ' Schools and Centres must match the user's area if they have one specified
            ' Teachers can be in any area if they also have other roles
            ' Note: CurrentUserModel.Area is the user's Area - if user's area is null/none, then no filtering is applied

            Filter = Filter & $" (
                        -- Exclude if School role and mismatched Area
                        NOT ((ContactCategory & 8) = 8 AND tblSchool.Area IS NOT NULL AND tblSchool.Area <> '{XperiosViewModel.CurrentUserModel.Area}')
                        -- Exclude if Centre role and mismatched Area
                        AND NOT ((ContactCategory & 16) = 16 AND tblCentre.Area IS NOT NULL AND tblCentre.Area <> '{XperiosViewModel.CurrentUserModel.Area}')
                        -- Exclude if ONLY a Teacher and mismatched Area
                        AND NOT (
                            (ContactCategory & 32) = 32
                            AND (ContactCategory & ~32) = 0 -- no other roles
                            AND tblTeacher.Area IS NOT NULL
                            AND tblTeacher.Area <> '{XperiosViewModel.CurrentUserModel.Area}'
                        )
                        -- Allow if other roles are present
                        AND (
                            (ContactCategory & ~56) <> 0
                            OR (
                                ((ContactCategory & 8) = 0 OR ((ContactCategory & 8) = 8 AND (tblSchool.Area IS NULL OR tblSchool.Area = '{XperiosViewModel.CurrentUserModel.Area}')))
                                AND
                                ((ContactCategory & 16) = 0 OR ((ContactCategory & 16) = 16 AND (tblCentre.Area IS NULL OR tblCentre.Area = '{XperiosViewModel.CurrentUserModel.Area}')))
                                AND
                                (
                                    (ContactCategory & 32) = 0
                                    OR ((ContactCategory & 32) = 32 AND (
                                        (ContactCategory & ~32) <> 0 -- other roles present
                                        OR tblTeacher.Area IS NULL
                                        OR tblTeacher.Area = '{XperiosViewModel.CurrentUserModel.Area}'
                                    ))
                                )
                            )
                        )
                    ) "
        End If

        ' Filter2 is the first query (prefix matches) and Pred2 the second (wider matches). Both
        ' begin with the same category, archive and area Filter.
        Dim Pred2 As String = ""
        Dim Filter2 As String
        ' With fewer than 3 characters, only one query runs: Filter2 is the plain Filter and Pred2
        ' stays empty.
        If LKFilter.Length >= 3 Then
            Dim Name As String = LKFilter.Replace("'", "''")
            If Filter <> "" Then
                Filter = Filter & " and "
            End If
            Filter2 = Filter & "("
            ' Text with a space that does not start with a digit is split at the first space into
            ' lowercased first-name and last-name prefixes. Example: "jo smi" gives FirstName like
            ' 'jo%' and LastName like 'smi%', or ContactName like 'jo smi%'.
            If Name.Contains(" "c) AndAlso Not Char.IsNumber(Name.First) Then
                Dim First As String = Name.Substring(0, Name.IndexOf(" "c)).ToLower
                Dim Second As String = Name.Substring(Name.IndexOf(" "c) + 1).ToLower
                Filter2 += "( (FirstName Like '" & First & "%' and LastName like '" & Second & "%')"
                Filter2 += "  or (ContactName like '" & Name & "%'))"
            ElseIf Name.Length >= 3 Then
                Filter2 += "((Individual = 1 and LastName like '" & Name & "%')"
                Filter2 += " or (Individual = 0 and (ContactName like '" & Name & "%'))"
                Filter2 += ")"
            Else
                VMLK = Nothing
                Return True
            End If
            ' Closes the group opened after "and", so every name clause stays bound to the shared
            ' Filter.
            Filter2 += ")"
            ' The second query's clause depends on the shape of the text, and the first matching
            ' case wins. A space gives a postcode prefix, or a ContactName that contains but does
            ' not start with the text. "@" gives a prefix on either email field. "#" gives tags
            ' containing the text after "#". A leading digit gives phone prefixes. Anything else
            ' gives organisation names that contain but do not start with the text.
            Pred2 = Filter & "("
            If Name.Contains(" "c) AndAlso Not Char.IsNumber(Name.First) Then
                Pred2 += "(PostCode like '" & Name & "%')"
                Pred2 += " or (ContactName like '%" & Name & "%' and ContactName not like '" & Name & "%')"
            ElseIf Name.Contains("@") Then
                Pred2 += "(Email Like '" & Name.ToLower & "%' or WorkEmail Like '" & Name.ToLower & "%')"
            ElseIf Name.StartsWith("#") Then
                Pred2 += "(Tags Like '%" & Name.ToLower.Substring(1) & "%')"
            ElseIf Char.IsNumber(Name.First) Then
                ' Spaces and brackets are stripped from both the stored number and the typed text.
                ' Example: "01234 56" becomes "0123456%", which matches a stored "(01234) 567890".
                Pred2 += "(Replace(Replace(Replace(LandLine1,' ', ''),'(', ''),')', '') like '" & Name.Replace(" ", "") & "%'"
                Pred2 += " or Replace(Replace(Replace(Mobile1,' ', ''),'(', ''),')', '') like '" & Name.Replace(" ", "") & "%')"
            ElseIf Name.Length >= 3 Then
                Pred2 += "((Individual = 0 and (ContactName like '%" & Name & "%' and ContactName Not like '" & Name.ToLower & "%'))"
                ' A valid GB postcode is also added to the prefix query. Inserting at Length - 1
                ' places the clause before the final ")", inside the group that holds the name
                ' clauses.
                If CoreFunctions.ValidPostCode(Name, "GB") Then
                    Filter2 = Filter2.Insert(Filter2.Length - 1, " or PostCode like '" & Name & "%'")
                End If
                Pred2 &= ")"
            End If
            ' An AccountNo prefix is also tried for text with no space, "@" or "#", which includes
            ' phone-style digit text.
            If Not Name.Contains(" "c) AndAlso Not Name.Contains("@"c) AndAlso Not Name.StartsWith("#"c) Then
                Pred2 &= " or (AccountNo Like '" & Name & "%')"
            End If
            ' On the master database, text of exactly six characters that is numeric after
            ' trimming trailing spaces is also matched exactly against CustomerNo.
            If XperiosViewModel.CurrentCustomerModel.IsMasterDatabase AndAlso LKFilter.TrimEnd.Length = 6 AndAlso IsNumeric(LKFilter) Then
                Pred2 &= " or (CustomerNo = " & LKFilter & ")"
            End If
            Pred2 &= ")"

        Else
            Filter2 = Filter
        End If
        ' An empty predicate means no query is sent: VMLK stays Nothing and the call counts as
        ' handled.
        If Filter2 = "" Then
            VMLK = Nothing
            Return True
        End If
        ' On failure the error is shown and False is returned, which triggers the getter's
        ' ContactName fallback.
        Dim Reply As ServerReplyContext = Await GetLookupItemsAsync(Filter2, Pred2)
        If Reply.Success = False Then
            DisplayErrorMessage("Get Lookup", Reply.ErrorContext, True, Nothing)
            Return False
        End If
        ' GetLookupItemsAsync has already auto-selected or notified; these steps run again once
        ' the whole load has finished.
        If AutoSelect = True Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return True
    End Function

    ''' <summary>
    ''' Runs the two queries in turn on one proxy, which the Using block disposes after both. Prefix
    ''' results get SortSection 0 and wider results SortSection 1. If the first query fails, VMLK
    ''' becomes an empty collection and the failed reply is returned. A failed second query is
    ''' ignored, and the first query's rows are kept.
    ''' </summary>
    Public Async Function GetLookupItemsAsync(Predicate1 As String, Predicate2 As String) As Task(Of ServerReplyContext)
        Dim lr As ServerLKModelListReplyContext(Of LKContactModel)
        Using dp As New ContactProxy
            '2a: The part of the query that is a match on first characters of field
            lr = Await dp.ContactLookupAsync(Predicate1)
            If lr.Success = False Then
                VMLK = New ObservableCollection(Of LKContactViewModel)
            Else
                VMLK = New ObservableCollection(Of LKContactViewModel)
                For Each c As LKContactModel In lr.ModelList
                    ' A filter change or toggle may set VMLK to Nothing while the query awaits.
                    ' Filling then stops and VMLK stays Nothing, so the next read reloads with the
                    ' new settings.
                    If VMLK Is Nothing Then Return lr
                    VMLK.Add(New LKContactViewModel With {.LKContactModel = c,
                                                          .ParentCollection = Me,
                                                          .SortSection = 0
                                                          })
                Next
                '2b: The part of the query that has % before and after
                If Predicate2 <> "" Then
                    lr = Await dp.ContactLookupAsync(Predicate2)
                    If lr.Success Then
                        For Each c As LKContactModel In lr.ModelList
                            If VMLK Is Nothing Then Return lr
                            VMLK.Add(New LKContactViewModel With {.LKContactModel = c,
                                                              .ParentCollection = Me,
                                                              .SortSection = 1
                                                              })
                        Next
                    End If
                End If
            End If
        End Using
        ' VMLK is checked again because it may have been cleared during the second query; in that
        ' case no selection or change notice is raised.
        If VMLK Is Nothing Then Return lr.ToServerReplyContext
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return lr.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Runs a single query with the predicate exactly as given and fills VMLK without setting
    ''' SortSection. The VMFilteredLK getter uses it for its GUID match and its ContactName
    ''' fallback. A failed reply leaves an empty collection, so no reload is started.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim dp As New ContactProxy
        Dim lr As ServerLKModelListReplyContext(Of LKContactModel)

        lr = Await dp.ContactLookupAsync(Predicate)
        If lr.Success = False Then
            VMLK = New ObservableCollection(Of LKContactViewModel)
        Else
            VMLK = New ObservableCollection(Of LKContactViewModel)
            For Each c As LKContactModel In lr.ModelList
                VMLK.Add(New LKContactViewModel With {.LKContactModel = c,
                                                      .ParentCollection = Me
                                                      })
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return lr
    End Function

    ''' <summary>
    ''' Selects a row of VMFilteredLK, which re-runs the getter and its communication-mode filter
    ''' and SortName ordering. Index -1 picks the first row, or Nothing when the filtered list is
    ''' empty. Does nothing while VMLK is not loaded.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If VMLK Is Nothing Then Return
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) 1 = 1).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
