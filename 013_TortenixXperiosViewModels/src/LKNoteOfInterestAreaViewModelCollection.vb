' Holds the note-of-interest area lookup items fetched through NoteOfInterestAreaProxy and exposes
' them in full as VMLK and as a filtered, size-capped view as VMFilteredLK. Loading replaces VMLK,
' may auto-select an item, then raises a change notice for VMFilteredLK so bindings re-read it.
' Selection by index goes through the filtered view, so an index is a position in VMFilteredLK,
' not in VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKNoteOfInterestAreaViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKNoteOfInterestAreaViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKNoteOfInterestAreaViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 has the hyphenated GUID text
            ' layout, so it matches by ID only, ignoring archive state and the take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' We filter by guid
                Return Me.VMLK.Where(Function(x) x.ID.ToString.Equals(LKFilter, StringComparison.OrdinalIgnoreCase))
            End If

            Try
                If Me.VMLK Is Nothing Then Return Nothing
                ' When GetFilteredLKList returns a list, it replaces the description prefix match
                ' below, and only archive filtering and the LookupTakeNo cap are applied to it.
                Dim s As IEnumerable(Of LKNoteOfInterestAreaViewModel) = CType(Me.GetFilteredLKList, IEnumerable(Of LKNoteOfInterestAreaViewModel))
                If s IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return s.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Dim ret = s
                        Return ret.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' Prefix match is case-insensitive through ToLower on both sides.
                        Return Me.VMLK.Where(Function(x) x.NoteOfInterestDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.NoteOfInterestDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any failure while filtering yields Nothing instead of an exception.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKNoteOfInterestAreaViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKNoteOfInterestAreaViewModel))
            ' The handler moves from the old collection to the new one, so a replaced collection
            ' no longer calls ListChanged.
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
        Dim vmMod = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' Does nothing when no item has that ID.
        If vmMod IsNot Nothing Then vmMod.LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rep = Await (New NoteOfInterestAreaProxy).NoteOfInterestAreaLookupAsync(Predicate)

        ' On failure VMLK still becomes an empty collection rather than keeping old items; the
        ' reply is returned so the caller can inspect it.
        If rep.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKNoteOfInterestAreaViewModel)()
        Else
            Me.VMLK = New ObservableCollection(Of LKNoteOfInterestAreaViewModel)()
            For Each bm In rep.ModelList
                VMLK.Add(New LKNoteOfInterestAreaViewModel() With {.LKNoteOfInterestAreaModel = bm, .ParentCollection = Me})
            Next
        End If

        ' Index -1 selects the first item of the filtered view.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)
        Me.RaisePropertyChanged("VMFilteredLK")

        Return rep
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.FirstOrDefault)
        Else
            ' ElementAtOrDefault gives Nothing for an index past the end, so the current item is
            ' set to Nothing.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
