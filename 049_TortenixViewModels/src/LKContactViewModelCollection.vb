' Backs a contact lookup list that the view binds to through vmFilteredLK. Reading vmFilteredLK
' while vmLK is Nothing makes LoadLargeTableLKRecords build a SQL-style where clause and start
' LoadLookupItemsAsync on a background task. The clause comes from the chosen contact categories,
' the typed LKFilter and the individual/organisation switches. That task replaces vmLK and raises
' vmFilteredLK, so the view reads again and now gets sorted, archive-filtered and capped rows.
' Changing a category flag, the filter or the show-filter sets vmLK to Nothing, and that is what
' triggers the next load.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class LKContactViewModelCollection : Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Returns Nothing while no list is loaded. The load runs in the background and raises
    ''' vmFilteredLK when done, so the bound view reads again. Any exception while filtering is
    ''' swallowed and also yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKContactViewModel)
        Get                 'Gets a filtered list of local contact Lookups to pass back to the View (when bound)
            Try
                If vmLK Is Nothing Then
                    ' The ContactName-prefix search below runs only when LoadLargeTableLKRecords
                    ' reports False. Its text has single quotes doubled before it goes into the
                    ' predicate.
                    If Not LoadLargeTableLKRecords() Then
                        If LKFilter.Length >= 3 Then
                            Task.Run(Async Function()
                                         Await LoadLookupItemsAsync("ContactName like '" & LKFilter.Replace("'", "''") & "%'", False)
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                ' The list comes back sorted and without the row whose ID is the all-F GUID, and
                ' vmLK is used directly only if that returns Nothing. Archived rows are dropped
                ' unless IncludeArchive is set, and at most LookupTakeNo rows are returned either
                ' way.
                Dim F As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                If F Is Nothing Then F = vmLK
                If EnsembleViewModel.IncludeArchive Then Return F.Take(EnsembleViewModel.LookupTakeNo)
                Return F.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKContactViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactViewModel))
            ' The handler moves with the collection, so only the current list is listened to.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Private m_vmLK As ObservableCollection(Of LKContactViewModel)
    ''' <summary>
    ''' Holds the where clause of the background load in flight, or Nothing. It is set before the
    ''' task starts and cleared by that task in its Finally block.
    ''' </summary>
    Private m_LoadingFilter As String

    ''' <summary>
    ''' -1 selects the first filtered row that has ShowItem set and is not archived. Any other index
    ''' selects that position in vmFilteredLK, and an index past the end gives Nothing.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when no list is loaded or no row has this ID; otherwise the matching row
        ' refreshes itself.
        vmLK?.FirstOrDefault(Function(LK) LK.ID = ID)?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' Clearing the list is enough, because the next read of vmFilteredLK rebuilds the query
        ' from the new LKFilter.
        vmLK = Nothing
    End Sub
    Public ReadOnly Property Bookers_Label As String
        Get
            ' Each label asks GetTextString for its key and passes the English text as the
            ' fallback.
            Return EnsembleViewModel.GetTextString("Bookers_Label", "Bookers")
        End Get
    End Property
    Public ReadOnly Property Centres_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Centres_Label", "Centres")
        End Get
    End Property
    Public ReadOnly Property Debtors_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Debtors_Label", "Debtors")
        End Get
    End Property
    Public ReadOnly Property Pupils_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Pupils_Label", "Pupils")
        End Get
    End Property
    Public ReadOnly Property Repairers_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Repairers_Label", "Repairers")
        End Get
    End Property
    Public ReadOnly Property TeachersFilter_Label As String
        Get
            Return EnsembleViewModel.GetTextString("TeachersFilter_Label", "Teachers")
        End Get
    End Property
    Public ReadOnly Property Schools_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Schools_Label", "Schools")
        End Get
    End Property
    Public ReadOnly Property Users_Label As String
        Get
            Return EnsembleViewModel.GetTextString("Users_Label", "Users")
        End Get
    End Property
    Public Sub New()
        HelpPopupEnabled = True
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub
    Public Overrides Sub ShowFilterChanged()
        ' The fields are written directly rather than through the setters. This clears all eight
        ' flags without each one clearing vmLK and raising vmFilteredLK; a single clear and one
        ' round of notifications follow instead.
        m_IncludeBookers = False
        m_IncludeCentres = False
        m_IncludeDebtors = False
        m_IncludePupils = False
        m_IncludeRepairers = False
        m_IncludeSchools = False
        m_IncludeTeachers = False
        m_IncludeUsers = False
        vmLK = Nothing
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
    ''' Builds the where clause from three parts: the category bit tests, the search text and the
    ''' individual/organisation switch. It then starts the load, and returns True after starting a
    ''' load, finding the same one running, or clearing the list.
    ''' </summary>
    Public Overrides Function LoadLargeTableLKRecords() As Boolean
        Dim WhereClause = ""
        ' Each chosen category adds a bitmask test, joined by " or ". With Bookers and Pupils
        ' chosen, the clause reads ((ContactCategory & b) = b) or ((ContactCategory & p) = p),
        ' where b and p are the enum values. A contact flagged with several categories therefore
        ' passes the test for each of them.
        If ShowAdditionalFilterOff Or FilterByType Then
            If IncludeBookers Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.Booker) & ") = " & CInt(ContactCategory.Booker) & ")"
            End If
            If IncludeCentres Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.TestCentre) & ") = " & CInt(ContactCategory.TestCentre) & ")"
            End If
            If IncludeDebtors Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.Debtor) & ") = " & CInt(ContactCategory.Debtor) & ")"
            End If
            If IncludePupils Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.Pupil) & ") = " & CInt(ContactCategory.Pupil) & ")"
            End If
            If IncludeRepairers Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.Repairer) & ") = " & CInt(ContactCategory.Repairer) & ")"
            End If
            If IncludeSchools Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.School) & ") = " & CInt(ContactCategory.School) & ")"
            End If
            If IncludeTeachers Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.Teacher) & ") = " & CInt(ContactCategory.Teacher) & ")"
            End If
            If IncludeUsers Then
                If WhereClause <> "" Then WhereClause &= " or "
                WhereClause &= "((ContactCategory & " & CInt(ContactCategory.User) & ") = " & CInt(ContactCategory.User) & ")"
            End If
        End If

        ' The search text decides which columns are matched, and its condition is appended after "
        ' and ". SqlFilter doubles single quotes so that text containing an apostrophe stays
        ' inside the string literal.
        If LKFilter.Length >= 3 Then
            Dim SqlFilter = LKFilter.Replace("'", "''")
            ' Text with a space is split at the first space: "jo smi" gives firstname "jo" and
            ' lastname "smi", and "a b c" gives lastname "b c". It matches individuals by
            ' FirstName and LastName prefixes, organisations whose ContactName starts with the
            ' first part and has a word starting with the second, or any PostCode starting with
            ' the whole text.
            If LKFilter.Contains(" ") Then
                Dim firstname = SqlFilter.Substring(0, SqlFilter.IndexOf(" ")).ToLower
                Dim lastname = SqlFilter.Substring(SqlFilter.IndexOf(" ") + 1).ToLower
                If WhereClause <> "" Then WhereClause &= " and "
                WhereClause &= "(( (Individual = 1 And (FirstName Like '" & firstname & "%' and LastName like '" & lastname & "%'))"
                WhereClause &= "  or (Individual = 0 And (ContactName like '" & firstname & "%' and ContactName like '% " & lastname & "%')))"
                WhereClause &= "  or (PostCode like '" & SqlFilter & "%'))"
            ElseIf LKFilter.Contains("@") Then
                If WhereClause <> "" Then WhereClause &= " and "
                WhereClause &= "((Email = '" & SqlFilter.ToLower & "' or WorkEmail = '" & SqlFilter.ToLower & "'))"
            ElseIf Char.IsNumber(LKFilter.First) Then
                If WhereClause <> "" Then WhereClause &= " and "
                WhereClause &= "((Replace(Replace(Replace(LandLine1,' ', ''),'(', ''),')', '') = '" & SqlFilter & "'"
                WhereClause &= " or Replace(Replace(Replace(Mobile1,' ', ''),'(', ''),')', '') = '" & SqlFilter & "'))"
            ElseIf LKFilter.Length >= 3 Then
                If WhereClause <> "" Then WhereClause &= " and "
                WhereClause &= "(((Individual = 1 and LastName like '" & SqlFilter & "%')"
                WhereClause &= " or (Individual = 0 and (ContactName like '" & SqlFilter & "%' or ContactName like '% " & SqlFilter.ToLower & "%'))"
                WhereClause &= " or PostCode like '" & SqlFilter & "%'))"
            Else
                vmLK = Nothing
                Return True
            End If
        Else
            ' With fewer than three characters typed, a load still runs only when the chosen
            ' categories include Centres, Repairers, Teachers or Users and none of Bookers,
            ' Debtors, Pupils or Schools. Every other case, including no category chosen, clears
            ' the list and waits for more text.
            If (IncludeCentres Or IncludeRepairers Or IncludeTeachers Or IncludeUsers) AndAlso (Not IncludeBookers And Not IncludeDebtors And Not IncludePupils And Not IncludeSchools) Then
            Else
                vmLK = Nothing
                Return True
            End If
        End If
        Dim ShowFilter = ""
        ' Excluding individuals adds Individual=False, and excluding organisations adds
        ' Individual=True. If both are off, the first test wins and only organisations load. The
        ' earlier clause is wrapped in brackets and joined to this one with " and ".
        If Not IncludeIndividuals Then
            ShowFilter &= "Individual=False"
        ElseIf Not IncludeOrganisations Then
            ShowFilter &= "Individual=True"
        End If
        If ShowFilter <> "" Then
            If WhereClause = "" Then
                WhereClause = ShowFilter
            Else
                WhereClause = "(" & WhereClause & ") and " & ShowFilter
            End If
        End If

        ' An empty clause clears the list instead of loading every contact.
        If WhereClause = "" Then
            vmLK = Nothing
        ElseIf WhereClause <> m_LoadingFilter Then
            ' Reads made while a search for the same filter is running start no other.
            m_LoadingFilter = WhereClause
            Task.Run(Async Function()
                         Try
                             Await LoadLookupItemsAsync(WhereClause, False)
                         Finally
                             ' The marker is cleared only if no newer load has replaced it in the
                             ' meantime, so a later load keeps its guard.
                             If m_LoadingFilter = WhereClause Then m_LoadingFilter = Nothing
                         End Try
                         ' Raised after the load so the view reads the new list.
                         RaisePropertyChanged("vmFilteredLK")
                     End Function).ConfigureAwait(False)
        End If
        Return True
    End Function
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' Hides the row with the all-F ID and orders by SortName. vmLK must not be Nothing here,
        ' which vmFilteredLK checks before calling.
        Return vmLK.Where(Function(x) x.ID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")).OrderBy(Function(x) x.SortName)
    End Function
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "To find a Contact enter the Organisation Name or Last Name, or the start of First and Last name separated by a space, or the Email or Tel. Number or Post Code.  You can also click on the Filter button to filter the type of contacts displayed"
    End Function
    Public Property IncludeBookers As Boolean
        Get
            Return m_IncludeBookers
        End Get
        Set(value As Boolean)
            ' When ChangePropertyValue reports a change, this setter and the seven like it clear
            ' the list and raise vmFilteredLK. The next read then reloads with the new category
            ' clause.
            If ChangePropertyValue(m_IncludeBookers, value, "") Then
                RaisePropertyChanged("IncludeBookers")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeCentres As Boolean
        Get
            Return m_IncludeCentres
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeCentres, value, "") Then
                RaisePropertyChanged("IncludeCentres")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeDebtors As Boolean
        Get
            Return m_IncludeDebtors
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeDebtors, value, "") Then
                RaisePropertyChanged("IncludeDebtors")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludePupils As Boolean
        Get
            Return m_IncludePupils
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludePupils, value, "") Then
                RaisePropertyChanged("IncludePupils")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeRepairers As Boolean
        Get
            Return m_IncludeRepairers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeRepairers, value, "") Then
                RaisePropertyChanged("IncludeRepairers")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeSchools As Boolean
        Get
            Return m_IncludeSchools
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeSchools, value, "") Then
                RaisePropertyChanged("IncludeSchools")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeTeachers As Boolean
        Get
            Return m_IncludeTeachers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeTeachers, value, "") Then
                RaisePropertyChanged("IncludeTeachers")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Public Property IncludeUsers As Boolean
        Get
            Return m_IncludeUsers
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeUsers, value, "") Then
                RaisePropertyChanged("IncludeUsers")
                vmLK = Nothing
                RaisePropertyChanged("vmFilteredLK")
            End If
        End Set
    End Property
    Private m_IncludeBookers As Boolean
    Private m_IncludeCentres As Boolean
    Private m_IncludeDebtors As Boolean
    Private m_IncludePupils As Boolean
    Private m_IncludeRepairers As Boolean
    Private m_IncludeSchools As Boolean
    Private m_IncludeTeachers As Boolean
    Private m_IncludeUsers As Boolean


    ''' <summary>
    ''' Both kind switches start True, so no Individual condition is added until one of them is
    ''' turned off.
    ''' </summary>
    Private m_IncludeIndividuals As Boolean = True
    Public Property IncludeIndividuals() As Boolean
        Get
            Return m_IncludeIndividuals
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the category setters, this leaves vmLK in place, so the new setting applies
            ' only at the next reload.
            If ChangePropertyValue(m_IncludeIndividuals, value, "") Then
                RaisePropertyChanged("IncludeIndividuals")
            End If
        End Set
    End Property
    Private m_IncludeOrganisations As Boolean = True
    Public Property IncludeOrganisations() As Boolean
        Get
            Return m_IncludeOrganisations
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeOrganisations, value, "") Then
                RaisePropertyChanged("IncludeOrganisations")

            End If
        End Set
    End Property

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "",
                                                         Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Fetches the rows through ContactProxy with the clause as the predicate. It builds a
        ' whole new collection and assigns it once, so the vmLK setter raises one replacement
        ' instead of one change per row.
        Dim ContactProxy As New DataProxy.ContactProxy
        Dim LKReply = Await ContactProxy.ContactLookupAsync(Predicate, UseMaster)
        If LKReply.Success Then
            Dim NewLK = New ObservableCollection(Of LKContactViewModel)
            For Each TT In LKReply.ModelList
                ' Each row keeps a reference back to this collection through ParentCollection.
                Dim vm = New LKContactViewModel With {.LKContactModel = TT, .ParentCollection = Me}
                NewLK.Add(vm)
            Next
            Me.vmLK = NewLK
        Else
            ' A failed reply leaves an empty list rather than Nothing, so vmFilteredLK returns no
            ' rows instead of starting another load on every read.
            Me.vmLK = New ObservableCollection(Of LKContactViewModel)
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selects the first visible, non-archived row once there is data. The reply is returned so
        ' the caller can check Success.
        If Me.vmLK.Count > 0 Then SetSelected(-1)
        Return LKReply
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' No rows are fetched up front; the list loads on demand when vmFilteredLK is read.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
