' Holds the leave reason lookup list and derives a filtered, capped view of it for selection.
' LoadLookupItemsAsync fetches records through the proxy and wraps each one in a view model linked
' back to this collection. It then replaces vmLK, raises a change for vmFilteredLK and selects a
' default item. vmFilteredLK is recomputed on every read from vmLK, the filter text and the
' archive setting.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKLeaveReasonViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKLeaveReasonViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A list from GetFilteredLKList takes precedence over the text filter, and only
                ' archive exclusion and the LookupTakeNo cap are applied to it.
                Dim LKList As IEnumerable(Of LKLeaveReasonViewModel) = GetFilteredLKList()
                If LKList IsNot Nothing Then
                    If IncludeArchive Then Return LKList.Take(LookupTakeNo)
                    Return LKList.Where(Function(x) Not x.Archive).Take(LookupTakeNo)
                End If

                ' Case-insensitive prefix match: the filter sic matches Sick Leave because both
                ' sides are lowered. Any exception in this block makes the property return
                ' Nothing.
                If IncludeArchive Then Return vmLK.Where(Function(x) x.LeaveReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo)
                Return vmLK.Where(Function(x) x.LeaveReasonDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(LookupTakeNo)
            Catch ex As Exception

            End Try
            Return Nothing
        End Get
    End Property

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKLeaveReasonViewModel)
    Public Property vmLK() As System.Collections.ObjectModel.ObservableCollection(Of LKLeaveReasonViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKLeaveReasonViewModel))
            ' Moves the CollectionChanged subscription from the old collection to the new one, so
            ' a replaced collection no longer calls ListChanged.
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


    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        ' An index of -1 picks the first filtered item that is shown and not archived. Any other
        ' index selects by position, and ElementAtOrDefault gives Nothing when the index is out of
        ' range.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And Not x.Archive = True).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

#Region "Load Lookups"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DPC As New DataProxy.LeaveReasonProxy
        Dim WcfReply As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await DPC.LeaveReasonLookupAsync(Predicate, UseMaster)
        If WcfReply.Success = False Then
            ' A failed load still sets vmLK to an empty collection, and the failed reply is passed
            ' back to the caller.
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKLeaveReasonViewModel)
        Else
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKLeaveReasonViewModel)
            For Each DM As LKLeaveReasonModel In WcfReply.ModelList
                ' ParentCollection links each item back to this collection.
                vmLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = DM, .ParentCollection = Me})
            Next
        End If
        ' vmFilteredLK is derived and has no setter, so its change is raised here once the new
        ' list is in place.
        RaisePropertyChanged("vmFilteredLK")
        ' The default selection is made only when items exist.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return WcfReply
    End Function

#End Region
End Class
