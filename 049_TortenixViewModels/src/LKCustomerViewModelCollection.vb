' Customer lookup view model that fetches customer records through CustomerProxy and exposes a
' filtered, capped list for binding. When no list is loaded and LoadLargeTableLKRecords returns
' False, reading vmFilteredLK starts a background fetch for the current filter and returns
' Nothing. When the fetch ends it raises a change notification so bindings read again.
' FilterChanged clears the list so that the next read fetches again, and LoadLookupItemsAsync
' replaces the whole list and selects an item.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy

Public Class LKCustomerViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKCustomerViewModel)
    Private m_LoadingFilter As String

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKCustomerViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Under three characters, nothing is fetched and the list stays Nothing.
                        ' Reads made while a fetch for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            ' The task is not awaited, so the getter returns Nothing at once.
                            ' After the load, bindings read again and now find vmLK set.
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled so the filter stays
                                             ' inside the literal. For example, O'Br gives
                                             ' CustomerNo like 'O''Br%', a prefix match.
                                             Await LoadLookupItemsAsync("CustomerNo like " & "'" & Filter.Replace("'", "''") & "%'")
                                             RaisePropertyChanged("vmFilteredLK")
                                         Finally
                                             ' The marker is cleared only if no newer filter has
                                             ' replaced it, so a finished older fetch cannot
                                             ' unblock a different filter.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                Else
                    ' A non-Nothing result from GetFilteredLKList is returned as is, which skips
                    ' the archive rule and the LookupTakeNo cap below.
                    Dim LKModelList As IEnumerable(Of LKCustomerViewModel) = GetFilteredLKList()
                    If LKModelList IsNot Nothing Then Return LKModelList
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) (Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception gives the same result as a list that is not loaded.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKCustomerViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCustomerViewModel))
            ' The handler is detached from the old collection so that only the current list
            ' reports to ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first shown, non-archived item. Any other index reads the
        ' filtered view, and an index out of range yields Nothing.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' If no list is loaded or no item has the ID, this does nothing.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next vmFilteredLK read start a new fetch.
        vmLK = Nothing
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim kr As New CustomerProxy
        Dim Reply = Await kr.CustomerLookupAsync(Predicate, UseMaster)

        ' A failed reply still installs an empty list, so later reads do not fetch again.
        If Not Reply.Success Then
            vmLK = New ObservableCollection(Of LKCustomerViewModel)()
        Else
            vmLK = New ObservableCollection(Of LKCustomerViewModel)()
            For Each LKTemplate In Reply.ModelList
                Dim LK As New LKCustomerViewModel With {.LKCustomerModel = LKTemplate, .ParentCollection = Me}
                vmLK.Add(LK)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return Reply

    End Function


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' An empty reply is returned without calling the proxy.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)

    End Function




End Class
