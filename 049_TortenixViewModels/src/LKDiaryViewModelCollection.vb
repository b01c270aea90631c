' Holds a diary lookup list as view models and exposes a filtered view of it, capped in size, for
' binding. When the list is empty, reading the filtered view may start a background load keyed on
' the current filter text. That load replaces the list and raises a change notice so the binding
' reads again. FilterChanged clears the list so that the next read reloads it.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel

Public Class LKDiaryViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"
    Private m_vmLK As ObservableCollection(Of LKDiaryViewModel)
    ''' <summary>
    ''' Filter text of the load in flight, so a repeated read doesn't start a second load; the load
    ''' clears it unless a newer filter replaced it.
    ''' </summary>
    Private m_LoadingFilter As String
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDiaryViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If LoadLargeTableLKRecords() = False Then
                        ' Get the LK list when vmLK is Nothing only if we have a LookupFilter
                        Dim filter As String = LKFilter
                        ' Needs three or more characters, so "Sm" starts nothing and "Smi" loads
                        ' owners beginning with "Smi"; single quotes are doubled to keep the text
                        ' one literal.
                        If filter.Length >= 3 AndAlso filter <> m_LoadingFilter Then
                            m_LoadingFilter = filter
                            Task.Run(Async Function()
                                         Try
                                             Await LoadLookupItemsAsync("Owner like '" & filter.Replace("'", "''") & "%'", False)
                                         Finally
                                             If m_LoadingFilter = filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Makes the binding read this property again, now finding
                                         ' the list filled.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(continueOnCapturedContext:=False)
                        End If
                    End If
                    ' Returns Nothing until a load fills the list.
                    Return Nothing
                End If

                ' Get the filtered list
                Dim lstFilteredItems As IEnumerable(Of LKDiaryViewModel) = GetFilteredLKList()
                If lstFilteredItems IsNot Nothing Then Return lstFilteredItems

                ' Without a filter result, shows at most LookupTakeNo items, dropping archived
                ' ones unless the archive is included.
                If EnsembleViewModel.IncludeArchive = True Then Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)

            Catch ex As Exception
                ' Any failure while building the view yields Nothing, the same as having no list.
                Return Nothing
            End Try
        End Get

    End Property
    Public Property vmLK As ObservableCollection(Of LKDiaryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDiaryViewModel))
            ' Moves the change handler from the old collection to the new one so a replaced list
            ' is no longer watched.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)
        ' A change in the underlying collection has occured
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first shown, non-archived item.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
            Exit Sub
        End If
        ' An index past the end selects Nothing.
        CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Exit Sub
        ' Only items already loaded are refreshed; an unknown ID does nothing.
        Dim LKvm = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If LKvm Is Nothing Then Exit Sub
        Dim LookupString As String = ""
        LKvm.LookupChanged(LookupString)
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK reload for the new filter.
        vmLK = Nothing
        Return
    End Sub

#Region "Load Methods"
    'Load the LK lookup list with all the items
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim oDiaryProxy As New DiaryProxy
        Dim oServerReply = Await oDiaryProxy.DiaryLookupAsync(Predicate, UseMaster)
        If oServerReply.Success = False Then
            ' A failed reply still leaves an empty list, so reads don't start another load.
            vmLK = New ObservableCollection(Of LKDiaryViewModel)
        Else
            vmLK = New ObservableCollection(Of LKDiaryViewModel)
            For Each LK In oServerReply.ModelList
                vmLK.Add(New LKDiaryViewModel With {.LKDiaryModel = LK, .ParentCollection = Me})
            Next
        End If

        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return oServerReply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing is loaded up front; an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region


End Class
