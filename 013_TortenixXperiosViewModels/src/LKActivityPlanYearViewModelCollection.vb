' Activity plan year lookup items are loaded lazily, when a bound view first reads the filtered
' list. If no list exists yet, that read starts a background load chosen by the filter text and
' returns Nothing. When the load finishes, it replaces VMLK and raises change notifications, so
' the view reads the list again. FilterChanged clears VMLK so the next read reloads, and
' GettingData keeps loads from overlapping.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKActivityPlanYearViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKActivityPlanYearViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKActivityPlanYearViewModel)
        Get
            Try
                ' With no list yet, the getter starts a background load and returns Nothing at
                ' once; the view gets its items on a later read, after the load raises its
                ' notifications.
                If VMLK Is Nothing Then

                    ' A load is already running, so a second read must not start a duplicate one.
                    If GettingData Then Return Nothing

                    'AT THIS POINT WE SHOULD BE GETTING THE DATA
                    GettingData = True
                    Task.Run(
                        Async Function()
                            'NOW LET'S SEE WHAT WE HAVE TO LOAD, IF ANYTHING
                            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                ' A 36-character filter with a hyphen at position 8 has the shape
                                ' of a GUID string, so the single matching year is loaded by key,
                                ' lowercased, with single quotes doubled for the predicate.
                                Await LoadLookupItemsAsync($"ActivityPlanYear = '{LKFilter.ToLower().Replace("'", "''")}'")
                                GettingData = False
                            Else
                                ' A prefix search on ActivityPlan runs only when the large-table
                                ' load returns false and the filter has at least three characters;
                                ' for example, "Ab" triggers no prefix search.
                                Dim isLargeTable As Boolean = Await LoadLargeTableLKRecordsAsync()
                                If Not isLargeTable AndAlso LKFilter.Length >= 3 Then
                                    'NOTE THE DIFFERENCE BETWEEN THE LOAD LARGE TABLE
                                    'AND THE LOAD EVERYTHING...
                                    Await LoadLookupItemsAsync($"ActivityPlan like '{LKFilter.Replace("'", "''")}%'")
                                End If

                                GettingData = False
                            End If
                        End Function)

                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList wins; otherwise the first
                ' LookupTakeNo items are returned, with archived items left out unless
                ' IncludeArchive is set.
                Dim filteredList As IEnumerable(Of LKActivityPlanYearViewModel) = GetFilteredLKList()

                If filteredList IsNot Nothing Then
                    Return filteredList
                Else

                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                'smother this exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKActivityPlanYearViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityPlanYearViewModel))
            ' Moving the handler from the old list to the new one stops a replaced list from still
            ' calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'This will actually fix the UI issue
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next VMFilteredLK read start a new load for the current filter.
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without loading anything; items arrive lazily through
        ' VMFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim theContext As ServerLKModelListReplyContext(Of LKActivityPlanYearModel) = Await New ActivityPlanYearProxy().ActivityPlanYearLookupAsync(Predicate)
        ' On failure VMLK becomes an empty list rather than Nothing, so VMFilteredLK does not
        ' start another load for the same filter.
        If theContext.Success = False Then
            VMLK = New ObservableCollection(Of LKActivityPlanYearViewModel)
        Else
            VMLK = New ObservableCollection(Of LKActivityPlanYearViewModel)
            For Each LKModel In theContext.ModelList
                VMLK.Add(New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = LKModel, .ParentCollection = Me})
            Next
        End If

        ' With AutoSelect and at least one item, the first shown, non-archived item is selected;
        ' otherwise VMFilteredLK is raised so the view rereads it.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged(NameOf(VMFilteredLK))
        End If

        Return theContext
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in VMFilteredLK, the filtered and size-limited sequence, not
            ' in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
