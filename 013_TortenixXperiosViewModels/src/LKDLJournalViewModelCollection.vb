' Holds the list of journal lookup items for a picker. LoadLookupItemsAsync fetches models through
' DLJournalProxy, wraps each one in an LKDLJournalViewModel whose ParentCollection is this
' collection, and stores them in VMLK. VMFilteredLK is the view that the selection code reads,
' narrowed either by an exact ID or by the text filter. After a load, the view change is raised
' and the first shown, unarchived item may be auto-selected.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKDLJournalViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "VM"

    Private m_vmLK As ObservableCollection(Of LKDLJournalViewModel)

#End Region

#Region "Properties"

    ''' <summary>
    ''' A 36-character filter with a dash as its ninth character that parses as a record id is
    ''' matched on ID alone. Any other filter goes through the text filter.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLJournalViewModel)
        Get

            Dim FilterID As Guid
            ' AndAlso means Substring(8, 1) runs only after the length check passes, so a short
            ' filter never reaches it. Pasting a record ID returns at most the items with that ID.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
                If VMLK Is Nothing Then Return Nothing
                Return VMLK.Where(Function(x) x.ID = FilterID)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim Result As IEnumerable(Of LKDLJournalViewModel) = GetFilteredLKList()
                    ' When GetFilteredLKList gives Nothing, the full list is shown. Any exception
                    ' leaves the view as Nothing.
                    If Result IsNot Nothing Then Return Result
                    Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKDLJournalViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDLJournalViewModel))
            ' The handler is detached from the old collection before it is replaced, so a
            ' discarded list no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

#End Region

#Region "Methods"

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Only the first item with a matching ID is refreshed.
        Dim Itm = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()

        If Itm IsNot Nothing Then

            Itm.LookupChanged("")

        End If

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim LookupProxy As New DLJournalProxy
        Dim Result = Await LookupProxy.DLJournalLookupAsync(Predicate)

        If Result.Success = False Then
            ' A failed lookup still leaves an empty list that is not Nothing, so the VMLK.Count
            ' check below works. The failed Result is still returned to the caller.
            VMLK = New ObservableCollection(Of LKDLJournalViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDLJournalViewModel)
            For Each itm As LKDLJournalModel In Result.ModelList
                VMLK.Add(New LKDLJournalViewModel With {.LKDLJournalModel = itm, .ParentCollection = Me})
            Next
        End If

        ' Passing -1 asks SetSelectedAsync to pick the first shown, unarchived item rather than an
        ' item at a position.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        RaisePropertyChanged(NameOf(VMFilteredLK))

        Return Result
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' If no item qualifies, FirstOrDefault passes Nothing on as the current item.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
