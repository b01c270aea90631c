' Builds and filters a lookup list of leave request view models for binding. LoadLookupItemsAsync
' fetches models through the proxy, replaces VMLK with new view models that point back to this
' collection, optionally selects an entry, then raises a change notice for VMFilteredLK.
' VMFilteredLK is recomputed from VMLK, LKFilter and shared XperiosViewModel settings on every
' read, with no caching. SetSelectedAsync picks from that filtered view, so it relies on VMLK
' having been loaded first.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKLeaveRequestInfoViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the entry whose model ID matches and calls its LookupChanged with an empty
        ' argument.
        Me.VMLK.Where(Function(t) t.LKLeaveRequestInfoModel.LeaveRequestInfoID = ID).FirstOrDefault().LookupChanged("")
    End Sub

    Public Sub New()
    End Sub

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLeaveRequestInfoViewModel)
        Get
            ' A 36-character filter with "-" at position 9 that parses as a GUID matches
            ' one entry by exact ID, with no archive filter and no cap on count.
            Dim FilterID As Guid
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(Me.LKFilter, FilterID) Then
                Return Me.VMLK.Where(Function(x) x.LKLeaveRequestInfoModel.LeaveRequestInfoID = FilterID)
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    ' A non-null result from GetFilteredLKList replaces the description prefix
                    ' match below; only the archive filter and the count cap are applied to it.
                    Dim FilteredList = CType(Me.GetFilteredLKList(), IEnumerable(Of LKLeaveRequestInfoViewModel))
                    If FilteredList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' IncludeArchive is False on this branch, so comparing Archive to it
                            ' keeps only entries whose Archive is False.
                            Return FilteredList.Where(Function(v) v.Archive = XperiosViewModel.IncludeArchive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' Case-insensitive prefix match: filter "ann" keeps "Annual leave" but
                            ' not "Parental annual", and at most LookupTakeNo entries are
                            ' returned.
                            Return Me.VMLK.Where(Function(x) x.LeaveRequestInfoDsc.ToLower().StartsWith(Me.LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return Me.VMLK.Where(Function(x) x.LKLeaveRequestInfoModel.LeaveRequestInfoDsc.ToLower().StartsWith(Me.LKFilter.ToLower()) AndAlso x.Archive = XperiosViewModel.IncludeArchive).Take(XperiosViewModel.LookupTakeNo)

                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing rather than reaching the
                    ' caller.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKLeaveRequestInfoViewModel)
    Public Property VMLK() As ObservableCollection(Of LKLeaveRequestInfoViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set
            ' Detaching from the old collection before the swap stops it from calling ListChanged
            ' after it is replaced.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = Value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Only VMLK is announced here; the loader raises the notice for VMFilteredLK
            ' separately.
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property


    ''' <inheritdoc/>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerReply = Await New LeaveRequestInfoProxy().LeaveRequestInfoLookupAsync(Predicate)
        If ServerReply.Success = False Then
            ' A failed reply still leaves an empty, non-null collection, so the Count check below
            ' can run.
            Me.VMLK = New ObservableCollection(Of LKLeaveRequestInfoViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKLeaveRequestInfoViewModel)
            For Each m In ServerReply.ModelList
                Me.VMLK.Add(New LKLeaveRequestInfoViewModel() With {.LKLeaveRequestInfoModel = m, .ParentCollection = Me})
            Next
        End If
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Index -1 selects the entry whose ID is the empty GUID.
            Await Me.SetSelectedAsync(-1)
        End If
        Me.RaisePropertyChanged("VMFilteredLK")
        ' The reply is returned as received so the caller can check Success.
        Return ServerReply
    End Function

    ''' <inheritdoc/>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.LKLeaveRequestInfoModel.LeaveRequestInfoID = Guid.Empty).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
