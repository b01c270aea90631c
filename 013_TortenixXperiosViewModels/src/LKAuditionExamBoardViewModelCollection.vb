' Lazily loads audition exam board lookup items from the server and exposes a capped, filtered
' view of them for binding. Reading VMFilteredLK while VMLK is Nothing starts a background load
' and returns Nothing. LoadLookupItemsAsync then replaces VMLK and either auto-selects an item or
' raises a change for VMFilteredLK, so the view is read again. FilterChanged clears VMLK, which
' makes the next read reload.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKAuditionExamBoardViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKAuditionExamBoardViewModel)
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKAuditionExamBoardViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If
                    ' The load is not awaited, so this getter returns Nothing at once; the
                    ' filtered list appears only after the load raises its change notification.
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 has the shape of
                                 ' a GUID, such as "0f8fad5b-d9cb-469f-a165-70867728950e", and is
                                 ' matched exactly in lower case. Any other filter is searched as
                                 ' a prefix.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync($"AuditionExamBoard = '{LKFilter.ToLower.Replace("'", "''")}'")
                                 Else
                                     ' A prefix search runs only when the large-table load returns
                                     ' False and the filter has at least 3 characters, so "ab"
                                     ' loads nothing here.
                                     If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                         ' Doubling single quotes keeps a filter such as O'Brien
                                         ' inside the SQL string literal.
                                         Await LoadLookupItemsAsync($"Audition like '{LKFilter.Replace("'", "''")}%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    Return Nothing
                End If
                ' When this returns a non-null list, that list is returned unchanged, with no
                ' archive filter and no take limit.
                Dim filteredList As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                If filteredList IsNot Nothing Then
                    Return filteredList
                End If
                If XperiosViewModel.IncludeArchive Then
                    ' Take caps the result at LookupTakeNo items, and archived items are dropped
                    ' unless IncludeArchive is set.
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKAuditionExamBoardViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAuditionExamBoardViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list
            ' stops raising ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Nothing happens when the list is not loaded or no item has this ID.
        VMLK?.Where(Function(p) p.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerReply = Await New DataProxy.AuditionExamBoardProxy().AuditionExamBoardLookupAsync(Predicate)
        If Not ServerReply.Success Then
            VMLK = New ObservableCollection(Of LKAuditionExamBoardViewModel)
        Else
            ' VMLK is assigned before items are added, so the new collection's CollectionChanged
            ' fires once for each item.
            VMLK = New ObservableCollection(Of LKAuditionExamBoardViewModel)
            For Each _lk In ServerReply.ModelList
                VMLK.Add(New LKAuditionExamBoardViewModel() With {.LKAuditionExamBoardModel = _lk, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return ServerReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 selects the first item that is shown and not archived; an index out of
        ' range selects Nothing.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
End Class
