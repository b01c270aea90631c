' Holds the issue-team lookup list and the filtered, capped view of it that a lookup binds to.
' LoadLookupItemsAsync fetches models through the issue-team proxy and wraps each in an
' LKIssueTeamViewModel tied back to this collection. It then replaces VMLK, raises change for
' VMFilteredLK, and can select a first item. VMFilteredLK is rebuilt on each read from VMLK,
' LKFilter, IncludeArchive and LookupTakeNo. SetSelectedAsync picks from that view, so its indices
' refer to filtered positions, not VMLK positions.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class LKIssueTeamViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Returns a list of VM set to LK in the collection, filtered by the lookup filter
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKIssueTeamViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is taken as a pasted team ID. It is
            ' matched on ID without the archive rule or the LookupTakeNo cap.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
            End If
            ' An exception raised while building the query yields Nothing instead of a sequence.
            Try
                If Not VMLK Is Nothing Then
                    ' A list from GetFilteredLKList takes precedence over the built-in prefix
                    ' match, and only the archive rule and the cap are applied to it.
                    Dim IList As IEnumerable(Of LKIssueTeamViewModel) = GetFilteredLKList()
                    If Not IList Is Nothing Then
                        If IncludeArchive Then
                            Return IList.Take(LookupTakeNo)
                        Else
                            Return IList.Where(Function(x) Not x.Archive).Take(LookupTakeNo)
                        End If
                    Else
                        ' Without that list, a team matches when its description starts with the
                        ' filter, ignoring case. For example, "tri" matches "Triage Desk" but not
                        ' "Front Triage".
                        If IncludeArchive Then
                            Return VMLK.Where(Function(x)
                                                  Return x.IssueTeamDsc.ToLower.StartsWith(LKFilter.ToLower)
                                              End Function).Take(LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x)
                                                  Return x.IssueTeamDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive
                                              End Function).Take(LookupTakeNo)
                        End If
                    End If
                Else
                    ' Before VMLK is set the view is Nothing, not an empty sequence.
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKIssueTeamViewModel)
    Public Property VMLK As ObservableCollection(Of LKIssueTeamViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKIssueTeamViewModel))
            ' The handler is detached from the old collection before it is attached to the new
            ' one, so a replaced collection no longer calls into this object.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Only VMLK is announced here. Code that swaps the list must raise VMFilteredLK
            ' itself, as LoadLookupItemsAsync does.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Refreshes the lookup item with the given ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed, and nothing happens if none
        ' matches.
        Dim RefreshListPlease = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If RefreshListPlease IsNot Nothing Then RefreshListPlease.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Loads items into the collection.
    ''' </summary>
    ''' <param name="Predicate"></param>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sr = Await (New IssueTeamProxy()).IssueTeamLookupAsync(Predicate)
        If sr.Success Then
            ' A new collection is made on every load rather than the old one being cleared, so the
            ' VMLK setter moves the change handler to it.
            VMLK = New ObservableCollection(Of LKIssueTeamViewModel)
            For Each pm In sr.ModelList
                Dim vm As LKIssueTeamViewModel = New LKIssueTeamViewModel With {.LKIssueTeamModel = pm, .ParentCollection = Me}
                VMLK.Add(vm)
            Next
        Else
            ' A failed call still leaves an empty, non-null VMLK, and sr is returned so the caller
            ' can read the failure.
            VMLK = New ObservableCollection(Of LKIssueTeamViewModel)
        End If
        If AutoSelect Then
            If VMLK.Count > 0 Then
                ' Passing -1 asks SetSelectedAsync for the first non-archived item in the filtered
                ' view.
                Await SetSelectedAsync(-1)
            End If
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return sr
    End Function

    Public Overrides Async Function SetSelectedAsync( Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault gives Nothing when the filtered view is empty or every item in it is
            ' archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
