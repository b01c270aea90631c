' Holds the list of exam board lookup view models and the filtered, size-limited view that a
' lookup control reads. LoadLookupItemsAsync fetches models through ExamBoardProxy, replaces vmLK
' with newly wrapped items, raises a change notice for vmFilteredLK and selects a default item.
' vmFilteredLK uses the GetFilteredLKList result or, when that is Nothing, a case-insensitive
' prefix match of LKFilter on ExamBoardName. It then drops archived items unless
' EnsembleViewModel.IncludeArchive is set and keeps at most LookupTakeNo of them. SetSelected and
' RefreshModifiedItem work on these lists.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKExamBoardViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKExamBoardViewModel)
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKExamBoardViewModel)
        Get
            Dim vmFiltered As IEnumerable(Of LKExamBoardViewModel)

            '-----------------------------------------------------------------------------------------
            'If vmLK is null then this indicates the proxy call is in progress so we return nothing
            '-----------------------------------------------------------------------------------------
            If (vmLK Is Nothing) Then Return Nothing

            Try
                vmFiltered = GetFilteredLKList()
                If (vmFiltered IsNot Nothing) Then
                    If (EnsembleViewModel.IncludeArchive) Then
                        ' Take caps how many rows the lookup shows; with 120 matches and
                        ' LookupTakeNo of 50, the first 50 in list order are returned.
                        Return vmFiltered.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmFiltered.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If (EnsembleViewModel.IncludeArchive) Then
                        ' Both sides are lowercased so the prefix test ignores case: LKFilter "ab"
                        ' matches "ABC Board" but not "Board AB".
                        Return vmLK.Where(Function(x) x.ExamBoardName.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ExamBoardName.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while filtering, such as a Nothing name or filter reaching
                ' ToLower, makes the property return Nothing, the same result given while loading.
                Return Nothing
            End Try

        End Get

    End Property

    Public Property vmLK As ObservableCollection(Of LKExamBoardViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKExamBoardViewModel))
            ' The handler is detached from the old collection before it is replaced, so a
            ' discarded list no longer calls ListChanged.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            m_vmLK = value

            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            RaisePropertyChanged("vmLK")
        End Set

    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        ' Index -1 picks the first filtered item that is shown and not archived, or Nothing if
        ' there is none; other indexes read vmFilteredLK by position.
        If (Index = -1) Then
            CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault

        Else
            CurrentLKModel = vmFilteredLK(Index)

        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Finds the loaded item with the matching ID and asks it to refresh through LookupChanged
        ' with an empty argument.
        Dim lkCode As LKExamBoardViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault

        lkCode.LookupChanged("")


    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim slModelList As ServerLKModelListReplyContext(Of LKExamBoardModel)
        Dim oCol As LKExamBoardModel
        Dim oExamBoardPrx As New ExamBoardProxy
        Dim vmItem As LKExamBoardViewModel

        slModelList = Await oExamBoardPrx.ExamBoardLookupAsync(Predicate, UseMaster)

        ' Whether or not the call succeeds, vmLK is replaced with a new collection, so a failed
        ' load leaves an empty list rather than Nothing.
        If (slModelList.Success = False) Then
            vmLK = New ObservableCollection(Of LKExamBoardViewModel)
        Else
            vmLK = New ObservableCollection(Of LKExamBoardViewModel)
            For Each oCol In slModelList.ModelList
                vmItem = New LKExamBoardViewModel
                vmItem.LKExamBoardModel = oCol
                ' ParentCollection links each item back to this collection.
                vmItem.ParentCollection = Me
                vmLK.Add(vmItem)
            Next
        End If

        ' The vmLK setter notifies only vmLK, so the filtered view is announced separately once
        ' all items are added.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when at least one item was loaded.
        If (vmLK.Count > 0) Then SetSelected(-1)

        ' The proxy reply is returned as it is, so callers see its success flag even though vmLK
        ' has already been reset.
        Return slModelList

    End Function

End Class
