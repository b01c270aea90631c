' Holds the issue-area view models for a lookup list and exposes a filtered, capped view of them
' for selection. LoadLookupItemsAsync replaces VMLK with fresh view models built from the proxy
' reply and links each back to this collection. It then optionally auto-selects and announces a
' change to VMFilteredLK. VMFilteredLK is recomputed on each read from LKFilter, the global
' IncludeArchive and LookupTakeNo settings, and the base class's filtered list. SetSelectedAsync
' reads from that filtered view, so an index refers to the current filter's result.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKIssueAreaViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()
    End Sub
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKIssueAreaViewModel)
        Get
            ' A filter shaped like a GUID string, 36 characters with a hyphen at position 8, is
            ' treated as an exact ID match. That path skips the archive rule and the LookupTakeNo
            ' cap.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(Me.LKFilter))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A list returned by the base class takes precedence over the prefix search
                    ' below.
                    Dim FilteredList = GetFilteredLKList()
                    If Not FilteredList Is Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return DirectCast(FilteredList, IEnumerable(Of LKIssueAreaViewModel)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return DirectCast(FilteredList, IEnumerable(Of LKIssueAreaViewModel)).Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match on the description: filter "hard"
                            ' matches "Hardware" but not "Old hardware". Archived items are
                            ' dropped unless IncludeArchive is set.
                            Return VMLK.Where(Function(x) x.IssueAreaDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False AndAlso x.IssueAreaDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing instead of propagating to the
                    ' binding.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKIssueAreaViewModel)
    Public Property VMLK As ObservableCollection(Of LKIssueAreaViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueAreaViewModel))
            ' Unhooks the old collection before the swap, so a replaced list stops calling
            ' ListChanged.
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

        ' The null-conditional makes an ID not present in the list a no-op.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New IssueAreaProxy
        Dim getresponse = Await proxy.IssueAreaLookupAsync(Predicate)

        ' Both outcomes start from an empty collection. On failure it stays empty, and the failed
        ' reply is still returned to the caller.
        If Not getresponse.Success Then
            Me.VMLK = New ObservableCollection(Of LKIssueAreaViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKIssueAreaViewModel)
            For Each itm In getresponse.ModelList
                Dim newVM As New LKIssueAreaViewModel
                newVM.LKIssueAreaModel = itm
                ' Each item is linked back to this collection as its parent.
                newVM.ParentCollection = Me
                Me.VMLK.Add(newVM)
            Next
        End If
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Index -1 means reselect the item matching the current model within the freshly
            ' loaded list.
            Await Me.SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")

        Return getresponse
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When CurrentLKModel is Nothing, the comparison yields Nothing and If turns it into
            ' False. No item then matches, and Nothing is passed on as the selection.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
