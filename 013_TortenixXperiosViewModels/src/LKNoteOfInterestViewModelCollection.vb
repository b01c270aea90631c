' Holds note-of-interest lookup items as LKNoteOfInterestViewModel objects in VMLK and exposes a
' filtered view of them in VMFilteredLK. LoadLookupItemsAsync rebuilds VMLK from
' NoteOfInterestProxy, may auto-select, then signals VMFilteredLK. SetSelectedAsync picks from the
' filtered view, so an index counts positions in that view.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKNoteOfInterestViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKNoteOfInterestViewModel)
        Get
            ' A 36-character filter with "-" at index 8 is treated as GUID text and matched
            ' against item IDs. Input that does not parse as a GUID falls through to the
            ' normal filter below.
            Dim lkguid As Guid
            If ((Me.LKFilter.Length = 36) AndAlso (Me.LKFilter.Substring(8, 1) = "-") AndAlso Guid.TryParse(Me.LKFilter, lkguid)) Then
                ' Returns the deferred query itself, which is re-run on each enumeration and is
                ' empty when no item has that ID.
                Dim vmItem = (From item In Me.VMLK Where item.ID = lkguid)
                Return vmItem
            End If

            ' Any exception during filtering is swallowed and yields Nothing. When
            ' GetFilteredLKList returns Nothing, the whole VMLK is returned; otherwise a list
            ' snapshot is returned.
            Try
                If Me.VMLK Is Nothing Then Return Nothing
                Dim x As IEnumerable(Of LKNoteOfInterestViewModel) = GetFilteredLKList()
                If x IsNot Nothing Then Return x.ToList
                Return Me.VMLK
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKNoteOfInterestViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKNoteOfInterestViewModel))
            ' The handler moves from the old collection to the new one, so a replaced collection
            ' stops calling ListChanged.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKNoteOfInterestViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
        Debug.Print("RaisePropertyChanged('VMLKNoteOfInterest')")
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim LKItem = (From i In Me.VMLK Where i.ID = ID).FirstOrDefault
        ' Only the first item with the ID is refreshed; an unknown ID does nothing.
        If LKItem IsNot Nothing Then LKItem.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim reply As ServerLKModelListReplyContext(Of LKNoteOfInterestModel) = Await New NoteOfInterestProxy().NoteOfInterestLookupAsync(Predicate)
        If (reply.Success = False) Then
            ' A failed lookup still replaces VMLK with an empty collection, which discards earlier
            ' items.
            Me.VMLK = New ObservableCollection(Of LKNoteOfInterestViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKNoteOfInterestViewModel)
            For Each lk In reply.ModelList
                Me.VMLK.Add(New LKNoteOfInterestViewModel() With {.LKNoteOfInterestModel = lk, .ParentCollection = Me})
            Next
        End If

        If (Me.AutoSelect = True) AndAlso (Me.VMLK.Count > 0) Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If (Index = -1) Then
            ' Example: a filtered view of [A archived, B shown] selects B. If no item qualifies,
            ' Nothing is passed.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
            Return
        End If

        ' An index outside the filtered view passes Nothing, e.g. index 5 with two items.
        Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
    End Function
    ' End of Class
End Class
