' Holds debtor lookup view models and serves a filtered, size-capped list of them to a search box.
' When no list is loaded and LoadLargeTableLKRecords returns False, reading vmFilteredLK starts a
' background server lookup by account-number prefix, then raises a change so bindings read the
' property again. Once a list is loaded, GetFilteredLKList picks a match rule from the shape of
' the filter text, and vmFilteredLK drops archived debtors for typed searches. FilterChanged
' clears the list so the next read reloads, and m_PendingFilter stops one filter from starting a
' second load while its first is still running.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Public Class LKDebtorViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Returns Nothing while no list is loaded, including while a background load is still running,
    ''' and also when any exception is thrown.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDebtorViewModel)

        Get
            Try

                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' Nothing starts for fewer than three characters or for the filter already
                        ' loading. Typing "AB" waits, "ABC" starts a load, and reading again with
                        ' "ABC" before it finishes starts none.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_PendingFilter Then
                            ' Copied so the task compares against the filter it loaded for, even
                            ' if LKFilter changes meanwhile.
                            Dim f = LKFilter
                            m_PendingFilter = f
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled so a name such as O'Brien
                                             ' stays one string literal, and the trailing % makes
                                             ' it a prefix match.
                                             Await LoadLookupItemsAsync("AccountNo like '" & f.Replace("'", "''") & "%'")
                                         Finally
                                             ' Cleared only if no newer filter replaced the mark.
                                             ' Finally lets the same filter retry after a failed
                                             ' load.
                                             If m_PendingFilter = f Then m_PendingFilter = Nothing
                                         End Try
                                         ' The user kept typing during the load, so the list
                                         ' belongs to an old prefix. Dropping it makes the next
                                         ' read load again.
                                         If f <> LKFilter Then vmLK = Nothing
                                         RaisePropertyChanged(NameOf(vmFilteredLK))
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                Dim temp = GetFilteredLKList()
                If temp IsNot Nothing Then
                    ' A typed search leaves out archived debtors unless the archive is included;
                    ' a debtor picked by FilterByGuid is shown even when archived.
                    If EnsembleViewModel.IncludeArchive = True OrElse LKFilter = "" Then
                        Return temp
                    Else
                        Return temp.OfType(Of LKDebtorViewModel)().Where(Function(x) x.Archive = False)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged handler from the old collection to the new one before
    ''' notifying.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKDebtorViewModel)

        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDebtorViewModel))
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(vmLK))

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' An index of -1 picks the first shown, non-archived item in the filtered view. Any other
    ''' index picks by position in that view.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)

        If Index = -1 Then

            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()

        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' Tells the loaded item with this ID to refresh. It does nothing when no list is loaded or no
    ''' item matches.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        If vmLK Is Nothing Then Exit Sub
        Dim l = From LK In vmLK Where LK.ID = ID
        l.FirstOrDefault?.LookupChanged()

    End Sub

    Public Overrides Sub FilterChanged()
        ' With the list cleared, the next read of vmFilteredLK goes back through the loading path.
        vmLK = Nothing
    End Sub

    Public Sub New()
        MyBase.New()
        HelpPopupEnabled = True
    End Sub
    Private m_vmLK As ObservableCollection(Of LKDebtorViewModel)
    Private m_PendingFilter As String


    ''' <summary>
    ''' A new collection is always built. On failure it is left empty rather than Nothing, so
    ''' vmFilteredLK stops starting loads until FilterChanged clears it.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim p As New Tortenix.DataProxy.DebtorProxy
        Dim svm = Await p.DebtorLookupAsync(Predicate, UseMaster)
        If svm.Success = False Then
            vmLK = New ObservableCollection(Of LKDebtorViewModel)
        Else
            vmLK = New ObservableCollection(Of LKDebtorViewModel)
            For Each m In svm.ModelList
                Dim vm As New LKDebtorViewModel
                vm.LKDebtorModel = m
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next

        End If
        RaisePropertyChanged(NameOf(vmFilteredLK))
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return svm
    End Function

    ''' <summary>
    ''' Only when ChangePropertyValue reports a change does it notify, so the list re-filters to
    ''' this one debtor.
    ''' </summary>
    Public Property FilterByGuid As Guid
        Get
            Return m_FilterByGuid
        End Get
        Set(ByVal value As Guid)
            If ChangePropertyValue(m_FilterByGuid, value) Then
                RaisePropertyChanged(NameOf(FilterByGuid))
                RaisePropertyChanged(NameOf(vmFilteredLK))
            End If
        End Set
    End Property
    Private m_FilterByGuid As Guid

    ''' <summary>
    ''' Branches are tried in order: guid, space, "@", leading digit, then everything else. Every
    ''' branch except the guid one sorts by SortName and keeps at most LookupTakeNo items.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' Comparing to Nothing means Guid.Empty, and this branch is only used when the filter text
        ' is empty.
        If LKFilter = "" AndAlso FilterByGuid <> Nothing Then
            Return vmLK.Where(Function(x) x.ID = FilterByGuid)
        ElseIf LKFilter.Contains(" ") Then
            ' Splits at the first space only. "ann de vries" gives "ann" and "de vries", and for
            ' companies the second word of the contact name is tested against "de vries".
            Dim fn = LKFilter.Substring(0, LKFilter.IndexOf(" ")).ToLower
            Dim ln = LKFilter.Substring(LKFilter.IndexOf(" ") + 1).ToLower
            Return vmLK.Where(Function(x) x.Individual = True AndAlso (x.FirstName.ToLower.StartsWith(fn) And x.LastName.ToLower.StartsWith(ln)) _
            Or x.Individual = False AndAlso (x.ContactName.ToLower.StartsWith(fn) And (x.ContactName.Contains(" ") AndAlso x.ContactName.Split(" ")(1).ToLower.StartsWith(ln))) _
             Or x.PostCode.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.SortName).Take(EnsembleViewModel.LookupTakeNo)
        ElseIf LKFilter.Contains("@") Then
            ' The email must equal the whole filter, ignoring case.
            Return vmLK.Where(Function(x) x.Email.ToLower.Equals(LKFilter.ToLower)).OrderBy(Function(x) x.SortName).Take(EnsembleViewModel.LookupTakeNo)

        ElseIf Char.IsNumber(LKFilter.First()) Then
            ' Spaces and brackets are stripped from stored numbers, not from the filter. So "(01)
            ' 234 567" matches a filter of "01234567".
            Return vmLK.Where(Function(x) x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) Or x.Mobile1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) _
                              Or (x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter) Or x.LandLine1.Replace(" ", "").Replace("(", "").Replace(")", "").Equals(LKFilter))).OrderBy(Function(x) x.SortName).Take(EnsembleViewModel.LookupTakeNo)
        Else 'AlL
            ' Matches an individual's last name, a company contact name's first or second word, a
            ' post code, or an account number, each by prefix and ignoring case.
            Return vmLK.Where(Function(x) x.Individual = True AndAlso x.LastName.ToLower.StartsWith(LKFilter.ToLower) Or x.Individual = False And (x.ContactName.ToLower.StartsWith(LKFilter.ToLower) Or x.ContactName.Contains(" ") AndAlso (x.ContactName.Contains(" ") AndAlso x.ContactName.Split(" ")(1).ToLower.StartsWith(LKFilter.ToLower))) _
            Or x.PostCode.ToLower.StartsWith(LKFilter.ToLower.ToLower) Or x.AccountNo.ToLower.StartsWith(LKFilter.ToLower.ToLower)).OrderBy(Function(x) x.SortName).Take(EnsembleViewModel.LookupTakeNo)
        End If
    End Function


    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "To find a debtor enter the Last Name or the start of First and Last name separated by a space or the Email or Tel. Number or Post Code or Account No"
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Loads nothing up front. Items arrive on demand through vmFilteredLK.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

End Class
