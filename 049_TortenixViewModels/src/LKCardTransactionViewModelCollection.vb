' Presents card transaction lookup entries as a filtered list for binding, and loads them from the
' server on demand. Reading vmFilteredLK when no list is held starts a background lookup for the
' current filter text. It returns Nothing until that lookup completes, then raises a change
' notification so bound views read it again. LoadLookupItemsAsync replaces vmLK with wrapped
' models and selects the first visible entry, and FilterChanged clears vmLK so the next read
' begins a fresh search. Results are capped at EnsembleViewModel.LookupTakeNo and hide archived
' entries unless the archive is included.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Zendevio.ViewModels

Public Class LKCardTransactionViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"

    Private m_vmLK As ObservableCollection(Of LKCardTransactionViewModel)
    Private m_LoadingFilter As String

#End Region

#Region "Constructor"

#End Region

#Region "Methods Overridable"

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKCardTransactionViewModel)
        Get
            Try
                ' A Nothing list means no search has finished for the current filter, either
                ' before the first load or after FilterChanged.
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Fewer than three typed characters never start a server load.
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            ' The copied text is what the predicate and the guard in Finally use,
                            ' so later edits to LKFilter do not change this load.
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            Task.Run(Async Function()
                                         Try
                                             ' Single quotes are doubled before the text goes into
                                             ' the predicate, so typing a'b sends Debtor like
                                             ' 'a''b%'.
                                             Await LoadLookupItemsAsync($"Debtor like '{Filter.Replace("'", "''")}%'")
                                             RaisePropertyChanged(NameOf(vmFilteredLK))
                                         Catch ex As Exception
                                             BaseViewModel.DisplayErrorMessage("Lookup Card Transaction", ex)
                                         Finally
                                             ' The guard is cleared only if no newer filter has
                                             ' replaced it, so a newer search in progress keeps
                                             ' its guard.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                End If

                ' A list from GetFilteredLKList takes precedence, and the loaded entries are used
                ' directly only when it gives Nothing.
                Dim listResults As IEnumerable(Of LKCardTransactionViewModel) = GetFilteredLKList()?.Cast(Of LKCardTransactionViewModel)()

                If listResults IsNot Nothing Then
                    Return listResults
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Public Property vmLK() As ObservableCollection(Of LKCardTransactionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCardTransactionViewModel))
            ' The handler moves to the new collection so the replaced list no longer reports
            ' changes.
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
        If Index = -1 Then
            ' An index of -1 picks the first entry that is shown and not archived, and any other
            ' index picks by position, giving Nothing past the end.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional calls make an unknown ID or an unloaded list a no-op.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a search for the new filter.
        vmLK = Nothing
    End Sub

#End Region

#Region "Methods"

#Region "Service"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkProxy As New CardTransactionProxy()
        Dim svrReply As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await lkProxy.CardTransactionLookupAsync(Predicate, UseMaster)

        ' A failed reply still leaves an empty list rather than Nothing, so reads stop starting
        ' new loads until the filter changes.
        If Not svrReply.Success Then
            vmLK = New ObservableCollection(Of LKCardTransactionViewModel)
        Else
            vmLK = New ObservableCollection(Of LKCardTransactionViewModel)
            For Each mdlItem As LKCardTransactionModel In svrReply.ModelList
                vmLK.Add(New LKCardTransactionViewModel With {.LKCardTransactionModel = mdlItem, .ParentCollection = Me})
            Next
        End If
        RaisePropertyChanged(NameOf(vmFilteredLK))

        ' An entry is selected only when something was loaded.
        If vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If

        Return svrReply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' No server call is made here, so entries are loaded only once filter text is typed.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#End Region

End Class
