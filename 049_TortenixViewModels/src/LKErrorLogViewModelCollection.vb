' Supplies a view with a filterable list of error-log lookup items that are loaded from the server
' on demand. vmFilteredLK is what the view reads. While vmLK is Nothing, it may start a background
' load keyed by the typed filter and returns Nothing. LoadLookupItemsAsync then fills vmLK and
' raises the change again so the view re-reads it. FilterChanged clears vmLK, so the next read
' starts a fresh load, and GetFilteredLKList picks the filter mode from the first characters of
' LKFilter.
Imports System.Collections.ObjectModel

Partial Public Class LKErrorLogViewModelCollection
    Inherits Tortenix.ViewModels.LKBaseViewModelCollection

    ''' <summary>
    ''' Holds the filter whose load is in flight, so repeated reads of vmFilteredLK during one load
    ''' do not start duplicate loads.
    ''' </summary>
    Private m_LoadingFilter As String

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKErrorLogViewModel)
        Get
            Try

                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        Dim filter As String = LKFilter
                        ' For example, "ab" starts nothing, while "abc" starts one load, and
                        ' further reads with "abc" are skipped until that load ends.
                        If filter.Length >= 3 AndAlso filter <> m_LoadingFilter Then
                            m_LoadingFilter = filter
                            Dim LoadTask As Func(Of Task) = Async Function()
                                         ' The load starts after the getter has returned, so its
                                         ' change notices are not raised while the getter runs.
                                         Await Task.Yield()
                                         Try
                                         ' Single quotes are doubled so the filter stays inside
                                         ' the predicate's string literal, and the trailing %
                                         ' makes it a prefix match.
                                         Await LoadLookupItemsAsync("ErrorLogDsc like '" & filter.Replace("'", "''") & "%'", False)
                                         ' The load finishes after the getter has returned, so the property is
                                         ' announced again to make the list re-read the filled
                                         ' vmLK.
                                         RaisePropertyChanged("vmFilteredLK")
                                         Finally
                                             ' The field is cleared only if it still holds this
                                             ' load's filter, so a newer load's guard is left in
                                             ' place.
                                             If m_LoadingFilter = filter Then m_LoadingFilter = Nothing
                                         End Try
                                     End Function
                            ' The task is not awaited, so the getter returns Nothing at once and
                            ' the view gets its data from the later change notice.
                            LoadTask.Invoke()
                        End If
                    End If
                    Return Nothing
                End If
                Dim FilteredList As IEnumerable(Of LKErrorLogViewModel) = GetFilteredLKList()
                If FilteredList IsNot Nothing Then Return FilteredList
                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Errors are only written to debug output, and the getter falls through to return
                ' Nothing.
                System.Diagnostics.Debug.WriteLine(ex.ToString())
            End Try
            Return Nothing
        End Get
    End Property

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim cp As New DataProxy.ErrorLogProxy
        Dim r = Await cp.ErrorLogLookupAsync(Predicate, UseMaster)
        ' Even a failed reply leaves an empty collection rather than Nothing, so vmFilteredLK will
        ' not start another load until FilterChanged clears it.
        If r.Success = False Then
            vmLK = New ObservableCollection(Of LKErrorLogViewModel)
        Else
            vmLK = New ObservableCollection(Of LKErrorLogViewModel)
            For Each c In r.ModelList
                Dim vmc As New LKErrorLogViewModel
                vmc.LKErrorLogModel = c
                vmc.ParentCollection = Me
                vmLK.Add(vmc)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Passing -1 selects the first shown, non-archived item in the filtered list.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return r

    End Function

    Public Property vmLK As ObservableCollection(Of LKErrorLogViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKErrorLogViewModel))
            ' The handler moves from the old collection to the new one, so only the current
            ' collection notifies ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem AndAlso Not x.Archive).FirstOrDefault
        Else
            ' ElementAtOrDefault yields Nothing when the index is outside the filtered list.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Exit Sub
        ' Nothing happens if the list isn't loaded or no item has this ID.
        Dim c As LKErrorLogViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If c Is Nothing Then Exit Sub
        c.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Setting vmLK to Nothing makes the next vmFilteredLK read load again from the server for
        ' the new filter.
        vmLK = Nothing
    End Sub

    Public Sub New()
        HelpPopupEnabled = True
    End Sub

    ''' <summary>
    ''' Checks run in order and every result is sorted newest first. "12-05" has "-" at index 2, so
    ''' it matches short-date strings starting with it. "*disk" matches descriptions containing
    ''' "disk", "!smi" matches last names starting with "smi", and other text matches description
    ''' prefixes.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of Core.ViewModels.LKBaseViewModel)
        If LKFilter = "" Then
            Return vmLK.OrderByDescending(Function(x) x.DateTimeStamp)
        ElseIf LKFilter.Length > 2 AndAlso LKFilter.Substring(2, 1) = "-" Then
            Return vmLK.Where(Function(x) x.DateTimeStamp.ToShortDateString.StartsWith(LKFilter.ToLower)).OrderByDescending(Function(x) x.DateTimeStamp)
        ElseIf LKFilter.Substring(0, 1) = "*" Then
            Return vmLK.Where(Function(x) x.ErrorLogDsc.ToLower.Contains(LKFilter.ToLower.Substring(1))).OrderByDescending(Function(x) x.DateTimeStamp)
        ElseIf LKFilter.Substring(0, 1) = "!" Then
            Return vmLK.Where(Function(x) x.LastName.ToLower.StartsWith(LKFilter.ToLower.Substring(1))).OrderByDescending(Function(x) x.DateTimeStamp)
        Else
            Return vmLK.Where(Function(x) x.ErrorLogDsc.ToLower.StartsWith(LKFilter.ToLower)).OrderByDescending(Function(x) x.DateTimeStamp)
        End If
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Error description to filter this list.  If you enter an '*' followed by text the list will be filtered to those error descriptions containing the entered text.  " & vbCrLf &
            "You can also start typing a date to filter the list of errors by their creation date or enter an '!' followed by the first few letters of a users last name to filter errors by user"
    End Function

    ''' <summary>
    ''' Returns a new reply without loading anything, leaving loading to vmFilteredLK once enough
    ''' filter text is typed.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim r As New Tortenix.Xperios.Core.ServerReplyContext

        Return r
    End Function

End Class
