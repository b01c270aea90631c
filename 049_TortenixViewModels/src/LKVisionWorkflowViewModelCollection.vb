' Holds the lookup list of workflow view models and exposes a filtered, size-limited view of it.
' LoadLookupItemsAsync fetches models through the proxy and rebuilds vmLK with one view model per
' model, each linked back through ParentCollection. It then raises change notification for
' vmFilteredLK and selects the first shown, non-archived item. vmFilteredLK uses the base
' GetFilteredLKList result when one exists, and otherwise matches on a description prefix.
' Archived items are dropped unless IncludeArchive is set, and at most LookupTakeNo items are
' returned.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionWorkflowViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionWorkflowViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            Else ' vm filter .. 
                Try
                    ' A result that cannot be cast to this item type throws here, and the Catch
                    ' below turns that into Nothing.
                    Dim lstVMValues As IEnumerable(Of LKVisionWorkflowViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKVisionWorkflowViewModel))
                    If lstVMValues Is Nothing Then
                        If EnsembleViewModel.IncludeArchive Then
                            ' The match ignores case because both sides are lowered, so a filter
                            ' of "ins" matches "Inspection A".
                            Return vmLK.Where(Function(x) x.VisionWorkflowDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                        Else
                            Return vmLK.Where(Function(x) x.VisionWorkflowDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                        End If
                    Else
                        If EnsembleViewModel.IncludeArchive Then
                            Return lstVMValues.Take(EnsembleViewModel.LookupTakeNo)
                        Else
                            Return lstVMValues.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure while filtering yields Nothing rather than an exception to the
                    ' bound view.
                    Return Nothing
                End Try
            End If
        End Get

    End Property

    Private m_vmLK As ObservableCollection(Of LKVisionWorkflowViewModel)

    Public Property vmLK As ObservableCollection(Of LKVisionWorkflowViewModel)
        Set(value As ObservableCollection(Of LKVisionWorkflowViewModel))
            ' The handler is removed from the old collection so it no longer calls ListChanged
            ' after being replaced.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            ' Only "vmLK" is raised here; callers that change the list must raise "vmFilteredLK"
            ' themselves, as LoadLookupItemsAsync does.
            RaisePropertyChanged("vmLK")
        End Set
        Get
            Return m_vmLK
        End Get
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ' Sets the Current LK based on Index passed in.  ( -1 means the first shown item that is not archived )
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' With -1, the first filtered item whose ShowItem is true and which is not archived is
            ' chosen, or Nothing if there is none.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' The index counts positions in the filtered list, not in vmLK; an index outside it
            ' selects Nothing.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not in vmLK is ignored.
        Dim LKUpdate As LKVisionWorkflowViewModel = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        ' Only the first item with a matching ID is refreshed.
        If LKUpdate IsNot Nothing Then LKUpdate.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim SPP As New VisionWorkflowProxy
        Dim SR As ServerLKModelListReplyContext(Of LKVisionWorkflowModel) = Await SPP.VisionWorkflowLookupAsync(Predicate, UseMaster)

        If SR.Success() = False Then
            ' On failure the old items are still replaced by an empty list, and SR is returned so
            ' the caller sees the failure.
            vmLK = New ObservableCollection(Of LKVisionWorkflowViewModel)
        Else
            vmLK = New ObservableCollection(Of LKVisionWorkflowViewModel)

            For Each SY As LKVisionWorkflowModel In SR.ModelList
                Dim NewItem As New LKVisionWorkflowViewModel
                NewItem.LKVisionWorkflowModel = SY
                NewItem.ParentCollection = Me
                vmLK.Add(NewItem)
            Next

        End If

        ' vmFilteredLK is computed and has no setter, so its binding updates only through this
        ' explicit notification.
        RaisePropertyChanged("vmFilteredLK")

        ' With no items loaded, the earlier CurrentLKModel is left unchanged.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return SR

    End Function

End Class
