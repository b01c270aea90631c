Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels


''' <summary>
''' View Model used to add/edit Lookup items that are lists
''' </summary>
Public Class LKIssueViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKIssueViewModel)
    Private m_LoadingFilter As String

    ''' <summary>
    ''' This is collection is updated via data searches and can be different than the downloaded collection
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueViewModel)
        Get
            ' When vmLK is Nothing this getter returns Nothing and may start a background
            ' load; the load raises vmFilteredLK changed so the binding reads this again.
            Try

                'Load an initial list
                If (vmLK Is Nothing) Then

                    'Check to see if there is any data first
                    If LoadLargeTableLKRecords() = False Then
                        ' Fewer than three typed characters start no search; for example "ab"
                        ' leaves the list empty.
                        If (LKFilter.Length >= 3) AndAlso (LKFilter <> m_LoadingFilter) Then
                            Dim loadFilter As String = LKFilter
                            m_LoadingFilter = loadFilter
                            Task.Run(Async Function()
                                         ' Each quote is doubled so the typed text stays
                                         ' inside the literal (O'Brien becomes O''Brien); the
                                         ' trailing % makes this a prefix match.
                                         Try
                                             Await LoadLookupItemsAsync("IssueSummary like '" & Replace(loadFilter, "'", "''") & "%'")
                                         Finally
                                             If (m_LoadingFilter = loadFilter) Then m_LoadingFilter = Nothing
                                         End Try

                                         If (LKFilter <> loadFilter) Then vmLK = Nothing

                                         Me.RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If

                    Return Nothing

                End If

                'Check to see if in the collection
                Dim vmResult As IEnumerable(Of LKIssueViewModel) = GetFilteredLKList

                ' A result from GetFilteredLKList takes precedence over the default list.
                If (vmResult IsNot Nothing) Then
                    Return vmResult
                End If

                'If we want to include archive, take the top X
                If (EnsembleViewModel.IncludeArchive) Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    ' Archived items are removed before Take, so the LookupTakeNo cap counts
                    ' only non-archived items.
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If

            Catch ex As Exception

                'Ignore any error during filtering process as ID column may have a filter during data entry process
                Return Nothing

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Actual list of lookup records
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKIssueViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueViewModel))

            'Clear up existing
            If (m_vmLK IsNot Nothing) Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            'Add
            m_vmLK = value

            'Trap if the actual list changes so that we can mark IsDirty
            If (m_vmLK IsNot Nothing) Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' This code will set the CurrentLKModel property which
    ''' is used when a user selects a record form the list of lookup items
    ''' to edit. An index of -1 selects the first shown item that is not archived.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)

        ' A filter change during a load leaves no list to select from.
        Dim items As IEnumerable(Of LKIssueViewModel) = vmFilteredLK
        If (items Is Nothing) Then Exit Sub

        ' -1 picks the first shown, non-archived item, or Nothing if none qualifies.
        If (Index = -1) Then

            'Set to the introduction row
            CurrentLKModel = (From src In items Where src.ShowItem = True And src.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = items(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim lkList As ObservableCollection(Of LKIssueViewModel) = vmLK
        If (lkList Is Nothing) Then Exit Sub

        Dim lkItem As LKIssueViewModel = (From LK In lkList _
         Where LK.ID = ID).FirstOrDefault
        If (lkItem IsNot Nothing) Then lkItem.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK load again with the new
        ' filter.
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim issResult As ServerLKModelListReplyContext(Of LKIssueModel)


        Dim prx As New IssueProxy
        issResult = Await prx.IssueLookupAsync(Predicate, UseMaster)

        ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
        Dim newLK As New ObservableCollection(Of LKIssueViewModel)

        If issResult.Success = False Then

            ' A failed load still sets an empty collection, so vmFilteredLK does not start
            ' another load on its next read.
            vmLK = newLK

        Else

            'Add the Items
            For Each lkm In issResult.ModelList
                Dim vmLKItem As New LKIssueViewModel
                vmLKItem.LKIssueModel = lkm
                vmLKItem.ParentCollection = Me
                newLK.Add(vmLKItem)
            Next

            vmLK = newLK

        End If

        ' Raised before the selection is set, so the list is refreshed before SetSelected
        ' reads it.
        Me.RaisePropertyChanged("vmFilteredLK")

        'Ensure that there is always an item selected
        If newLK.Count > 0 Then
            SetSelected(-1)
        End If

        ' Returns the proxy's reply, success or failure.
        Return issResult

    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' Nothing loads up front; items are loaded only once a filter is typed.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

End Class
