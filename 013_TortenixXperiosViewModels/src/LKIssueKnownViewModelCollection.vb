' Keeps the known-issue lookup list for the client, loaded from the known-issue proxy, and exposes
' a filtered view of it for display and selection. The loader replaces the whole collection, and
' the filtered view is computed on each read from the current list, the filter text and the
' archive and take settings. Selection works through that filtered view, so the filter in force
' when SetSelectedAsync runs decides which items can be chosen.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

''' <summary>
''' A view model collection of known issues
''' </summary>
Public Class LKIssueKnownViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKIssueKnownViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKIssueKnownViewModel)
        Get

            ' A 36-character filter with "-" at index 8 is read as a GUID string, such as
            ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301", and matched against IDs case-insensitively.
            ' Any other filter, such as "printer", takes the description path.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                If VMLK Is Nothing Then Return Nothing
                Return VMLK.Where(Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' When this gives Nothing, the list falls back to a description-prefix match,
                    ' so the archive rule and the LookupTakeNo limit apply on both paths.
                    Dim lkf As IEnumerable(Of LKIssueKnownViewModel) = GetFilteredLKList()
                    If lkf IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return lkf.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lkf.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.IssueDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.IssueDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering gives Nothing rather than a partial sequence.
                    Return Nothing
                End Try
            End If

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKIssueKnownViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueKnownViewModel))
            ' The handler is detached from the old collection before the swap, so only the current
            ' collection stays wired to this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        Dim dBData As LKIssueKnownViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' An ID that is not in the list is ignored.
        If dBData IsNot Nothing Then dBData.LookupChanged("")

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Proxy As New DataProxy.IssueKnownProxy()
        Dim ReplyContext As ServerLKModelListReplyContext(Of LKIssueKnownModel) = Await Proxy.IssueKnownLookupAsync(Predicate)

        If Not ReplyContext.Success Then
            ' A failed reply still leaves an empty, non-Nothing collection, so the Count check
            ' below and later reads of VMLK do not meet Nothing.
            VMLK = New ObservableCollection(Of LKIssueKnownViewModel)
        Else

            VMLK = New ObservableCollection(Of LKIssueKnownViewModel)

            For Each rKnownIssue As LKIssueKnownModel In ReplyContext.ModelList
                VMLK.Add(New LKIssueKnownViewModel With {.LKIssueKnownModel = rKnownIssue, .ParentCollection = Me})
            Next

        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' An index of -1 reselects the stored selected known issue instead of a position.
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK has no setter, so it is raised by hand after every load.
        RaisePropertyChanged("VMFilteredLK")
        Return ReplyContext

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' If the stored issue is filtered out, FirstOrDefault passes Nothing on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = Client.Properties.SelectedKnownIssue).FirstOrDefault)
        Else
            ' The index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
