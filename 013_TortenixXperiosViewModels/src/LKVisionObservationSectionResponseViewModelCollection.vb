' Holds the list of response view models loaded through the proxy and exposes a filtered view of
' it for selection. LoadLookupItemsAsync replaces VMLK with fresh items whose ParentCollection
' points back here, optionally auto-selects, then notifies VMFilteredLK. SetSelectedAsync picks
' from that filtered view, so it depends on VMLK having been loaded first.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionObservationSectionResponseViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationSectionResponseViewModel)
        Get
            Try
                ' A filter shaped like a Guid string, e.g. "12345678-aaaa-bbbb-cccc-123456789abc"
                ' (36 chars, '-' at index 8), is parsed and matched against each item's ID instead
                ' of going through the general filter. A string of that shape that fails to parse
                ' throws into the Catch and yields Nothing.
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Dim locID As Guid = Guid.Parse(LKFilter)
                    Return VMLK.Where(Function(pkl) pkl.ID = locID)
                End If
                If VMLK Is Nothing Then Return Nothing
                Dim locFilteredLK As IEnumerable(Of LKVisionObservationSectionResponseViewModel) = GetFilteredLKList()
                If locFilteredLK IsNot Nothing Then Return locFilteredLK
                ' When GetFilteredLKList gives no result, the unfiltered list is returned.
                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKVisionObservationSectionResponseViewModel)
    Public Property VMLK As ObservableCollection(Of LKVisionObservationSectionResponseViewModel)
        Get
            Return m_vmLK
        End Get
        Set(Value As ObservableCollection(Of LKVisionObservationSectionResponseViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' list is watched.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(i) i.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerLKModelListReply = Await New VisionObservationSectionResponseProxy().VisionObservationSectionResponseLookupAsync(Predicate)
        If Not ServerLKModelListReply.Success Then
            ' A failed lookup still replaces VMLK with an empty list, dropping earlier items, and
            ' the failed reply is returned to the caller.
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKVisionObservationSectionResponseViewModel)()
        Else
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKVisionObservationSectionResponseViewModel)()
            For Each mLK As LKVisionObservationSectionResponseModel In ServerLKModelListReply.ModelList
                VMLK.Add(New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = mLK, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection runs only when enabled and items exist, and it finishes before
        ' VMFilteredLK is notified.
        If AutoSelect Then If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return ServerLKModelListReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first filtered item with ShowItem set and Archive not set, or
            ' Nothing when none qualifies.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' Other indexes count positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
