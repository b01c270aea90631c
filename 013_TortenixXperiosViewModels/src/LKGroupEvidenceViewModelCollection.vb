' Holds the lookup list of LKGroupEvidenceViewModel items and a filtered view over it for binding.
' LoadLookupItemsAsync replaces VMLK with results from GroupEvidenceProxy, wraps each model with
' this collection as its parent, optionally auto-selects, and then announces VMFilteredLK.
' SetSelectedAsync picks the current item from that filtered view, so the list must be loaded
' first.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class LKGroupEvidenceViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Returns Nothing when no list is loaded or when filtering throws. Otherwise it returns
    ''' GetFilteredLKList's result, falling back to the whole VMLK when that result is Nothing.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupEvidenceViewModel)
        Get
            ' A 36-character filter with a dash at position 8 that parses as a GUID matches
            ' on ID alone once a list is loaded, before the Try below.
            Dim _filterID As Guid
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, _filterID) Then
                ' Where is deferred, so the ID match runs against whatever VMLK holds when the
                ' result is enumerated.
                Return VMLK.Where(Function(x) x.ID = _filterID)
            End If
            Try
                If (VMLK Is Nothing) Then Return Nothing
                Dim _filterlist As IEnumerable(Of LKGroupEvidenceViewModel) = GetFilteredLKList()
                If (_filterlist IsNot Nothing) Then Return _filterlist
                Return Me.VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKGroupEvidenceViewModel)
    Public Property VMLK As ObservableCollection(Of LKGroupEvidenceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupEvidenceViewModel))
            ' Detaching from the outgoing collection keeps its later changes from invoking
            ' ListChanged on this object.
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
        ' Find Item
        Dim _modelupdate As LKGroupEvidenceViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' An ID with no matching item is ignored.
        If _modelupdate IsNot Nothing Then _modelupdate.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim _returnContext As ServerLKModelListReplyContext(Of LKGroupEvidenceModel)
        _returnContext = Await New GroupEvidenceProxy().GroupEvidenceLookupAsync(Predicate)
        '
        ' Create View Model Lookups.
        '
        If _returnContext.Success = False Then
            ' A failed lookup still leaves an empty list rather than Nothing, so VMFilteredLK
            ' yields an empty sequence, and the failed context is still returned to the caller.
            Me.VMLK = New ObservableCollection(Of LKGroupEvidenceViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKGroupEvidenceViewModel)

            For Each _item In _returnContext.ModelList
                Me.VMLK.Add(New LKGroupEvidenceViewModel With {.LKGroupEvidenceModel = _item, .ParentCollection = Me})
            Next
        End If
        '
        ' Default for Collections is to quick select first item.
        '
        If Me.AutoSelect = True Then If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK is computed and raises nothing itself, so it is announced here, after the
        ' list and any auto-selection are in place.
        RaisePropertyChanged("VMFilteredLK")
        Return _returnContext

    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' An index of -1 picks the first filtered item that is shown and not archived; if none
            ' qualifies, FirstOrDefault passes Nothing on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Any other index addresses the filtered sequence directly, counting hidden and
            ' archived items, and does not index into VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))

        End If

    End Function

End Class
