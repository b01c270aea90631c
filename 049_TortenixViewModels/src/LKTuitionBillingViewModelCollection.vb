' Holds tuition-billing lookup view models for a filterable list and loads them from
' TuitionBillingProxy on demand. Reading vmFilteredLK while vmLK is Nothing may start a background
' load keyed on the filter text. That load then raises a change for vmFilteredLK, so the view
' reads it again once records arrive. FilterChanged clears vmLK to force the next load, and each
' load with results selects the first visible, non-archived item.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel
Public Class LKTuitionBillingViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTuitionBillingViewModel)
        Get
            Try
                ' With no records held the getter returns Nothing at once; if
                ' LoadLargeTableLKRecords returns False, a server query starts only when the
                ' filter has at least three characters.
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        If LKFilter.Length < 3 Then Return Nothing
                        Task.Run(Async Function()
                                     ' Quotes are doubled so a filter like O'Neil stays inside the
                                     ' like pattern, and the trailing % matches applicants
                                     ' starting with the filter; the task is not awaited.
                                     Await LoadLookupItemsAsync($"TuitionApplicant like '{LKFilter.Replace("'", "''")}%'", False)
                                     RaisePropertyChanged("vmFilteredLK")
                                 End Function).ConfigureAwait(False)
                    End If
                    Return Nothing
                End If
                ' A non-Nothing result from GetFilteredLKList wins; otherwise the list is capped
                ' at LookupTakeNo, dropping archived rows unless IncludeArchive is set.
                Dim CL As IEnumerable(Of LKTuitionBillingViewModel) = GetFilteredLKList()
                If CL IsNot Nothing Then Return CL
                If Tortenix.ViewModels.EnsembleViewModel.IncludeArchive Then Return vmLK.Take(Tortenix.ViewModels.EnsembleViewModel.LookupTakeNo)
                Return vmLK.Where(Function(x) x.Archive = False).Take(Tortenix.ViewModels.EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKTuitionBillingViewModel)
    Public Property vmLK As ObservableCollection(Of LKTuitionBillingViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKTuitionBillingViewModel))
            ' The handler is detached before the swap so the old collection stops calling
            ' ListChanged.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Sub SetSelected(Index As Integer)
        ' Index -1 picks the first shown, non-archived item; other indexes pick by position,
        ' giving Nothing when out of range.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' The next vmFilteredLK read then queries the server with the new filter.
        vmLK = Nothing 'remove local records from filter search
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New Tortenix.DataProxy.TuitionBillingProxy()
        Dim reply As ServerLKModelListReplyContext(Of LKTuitionBillingModel) = Await proxy.TuitionBillingLookupAsync(Predicate, UseMaster)
        If reply.Success Then
            vmLK = New ObservableCollection(Of LKTuitionBillingViewModel)
            For Each lk As LKTuitionBillingModel In reply.ModelList
                Dim lkvm As New LKTuitionBillingViewModel()
                lkvm.LKTuitionBillingModel = lk
                lkvm.ParentCollection = Me
                vmLK.Add(lkvm)
            Next
        Else
            ' A failed reply still leaves an empty collection, so vmFilteredLK stops starting
            ' loads until FilterChanged clears it.
            vmLK = New ObservableCollection(Of LKTuitionBillingViewModel)
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return reply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an already-completed empty reply, so nothing loads until a filter is read.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

End Class
