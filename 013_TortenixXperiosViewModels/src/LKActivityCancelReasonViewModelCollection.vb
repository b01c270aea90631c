' Holds the lookup list of cancel reason view models and derives from it the filtered,
' size-limited view used for selection. LoadLookupItemsAsync replaces VMLK with data from the
' proxy, links each item back to this collection, optionally reselects the current item, and then
' signals that VMFilteredLK changed. SetSelectedAsync picks from the filtered view, so the
' selection depends on the current filter and archive setting.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Public Class LKActivityCancelReasonViewModelCollection : Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKActivityCancelReasonViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a GUID string; in
            ' that case items are matched by case-insensitive description prefix over the whole
            ' list, with no archive filtering and no take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ActivityCancelReasonDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' Otherwise the base class's filtered list is used when one is available,
                    ' trimmed to LookupTakeNo items and stripped of archived items unless
                    ' IncludeArchive is set.
                    Dim filtered As IEnumerable(Of LKActivityCancelReasonViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKActivityCancelReasonViewModel))
                    If filtered IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return filtered.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return filtered.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.ActivityCancelReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKActivityCancelReasonViewModel)
    Public Property VMLK() As ObservableCollection(Of LKActivityCancelReasonViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKActivityCancelReasonViewModel))
            ' Detaching from the old collection before the swap stops a replaced list from still
            ' raising events into this object.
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
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerReplyContext)
        Dim reply = Await New ActivityCancelReasonProxy().ActivityCancelReasonLookupAsync(Predicate)
        If reply.Success = False Then
            ' Both outcomes assign a new collection, so a failed load leaves an empty list rather
            ' than stale items.
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKActivityCancelReasonViewModel)
        Else
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKActivityCancelReasonViewModel)
            For Each LK In reply.ModelList
                ' ParentCollection ties each new item back to this collection.
                VMLK.Add(New LKActivityCancelReasonViewModel With {.LKActivityCancelReasonModel = LK,
                                                                   .ParentCollection = Me})
            Next
        End If
        ' Passing -1 makes SetSelectedAsync look up the current model again in the new list.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' Raised last, so views re-read the filtered list only after VMLK and the selection are
        ' set.
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Threading.Tasks.Task
        If Index = -1 Then
            ' Matches by ID against CurrentLKModel; if that item is filtered out or absent,
            ' FirstOrDefault passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(i) i.ID = CurrentLKModel.ID).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
