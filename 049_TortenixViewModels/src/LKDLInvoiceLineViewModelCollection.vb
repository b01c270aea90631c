' Keeps a lookup list of invoice-line view models built from proxy results and exposes a filtered,
' size-capped view of it for binding. FilterChanged clears VMLK, so the next read of VMFilteredLK
' either lets LoadLargeTableLKRecords handle loading or, for filters of three or more characters,
' starts a background prefix search on TransID. That load refills VMLK, raises a change for
' VMFilteredLK so bindings read it again, and selects the first visible unarchived item. The
' getter and the async load share m_LoadingFilter so repeated reads don't start duplicate
' searches.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKDLInvoiceLineViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLInvoiceLineViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Reads made while a search for the same filter is running start no other.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim Filter As String = LKFilter
                            m_LoadingFilter = Filter
                            ' The getter doesn't wait for the load and returns Nothing right away;
                            ' the results reach bindings later through the property change raised
                            ' when the load ends.
                            Task.Run(Function() LKFilterChangedLoadAsync(Filter)).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing
                Else
                    ' If GetFilteredLKList yields Nothing, the view falls back to the first
                    ' LookupTakeNo items, skipping archived ones unless IncludeArchive is set.
                    Dim lks As IEnumerable(Of LKDLInvoiceLineViewModel) = GetFilteredLKList()

                    If lks IsNot Nothing Then
                        Return lks
                    Else
                        If EnsembleViewModel.IncludeArchive Then
                            Return VMLK.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                        End If

                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try


        End Get

    End Property

    Public Property VMLK As ObservableCollection(Of LKDLInvoiceLineViewModel)

        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDLInvoiceLineViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced list
            ' no longer calls ListChanged.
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

    Private m_vmLK As ObservableCollection(Of LKDLInvoiceLineViewModel)

    Public Sub SetSelected(Index As Integer)
        Dim filtered = VMFilteredLK
        If filtered Is Nothing Then Exit Sub
        If Index = -1 Then
            ' Index -1 picks the first shown, unarchived item, or Nothing if there isn't one; any
            ' other index counts positions in the filtered view, not in VMLK.
            CurrentLKModel = filtered.Where(Function(x) x.ShowItem = True And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = filtered(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        If VMLK Is Nothing Then Exit Sub
        Dim LK = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If LK IsNot Nothing Then LK.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        ' Setting VMLK to Nothing makes the next VMFilteredLK read start a new load.
        VMLK = Nothing
    End Sub

    Private m_LoadingFilter As String

    Private Async Function LKFilterChangedLoadAsync(Filter As String) As Task
        Try
            ' Single quotes are doubled to stay inside the literal, so a filter of O'B gives
            ' TransID like 'O''B%'.
            Await LoadLookupItemsAsync("TransID like '" & Filter.Replace("'", "''") & "%'", False)
        Finally
            ' The marker is cleared only if no newer search replaced it: if "ABC" finishes after
            ' "ABCD" started, "ABCD" stays marked.
            If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
        End Try
        RaisePropertyChanged("VMFilteredLK")
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim DLInvoiceLineProxy As New DLInvoiceLineProxy
        Dim serverReply As ServerLKModelListReplyContext(Of LKDLInvoiceLineModel)

        serverReply = Await DLInvoiceLineProxy.DLInvoiceLineLookupAsync(Predicate, UseMaster)

        If serverReply.Success = False Then
            ' A failed reply still leaves an empty, non-Nothing list, so VMFilteredLK won't reload
            ' until the filter changes.
            VMLK = New ObservableCollection(Of LKDLInvoiceLineViewModel)
        Else

            VMLK = New ObservableCollection(Of LKDLInvoiceLineViewModel)

            For Each lkline In serverReply.ModelList
                Dim newLK As New LKDLInvoiceLineViewModel
                newLK.LKDLInvoiceLineModel = lkline
                newLK.ParentCollection = Me
                VMLK.Add(newLK)

            Next

        End If

        RaisePropertyChanged("VMFilteredLK")

        ' Selection runs only when items exist.
        If VMLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return serverReply
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Nothing is loaded up front; items arrive only through the filter-driven path.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function
End Class
