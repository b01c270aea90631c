' Loads form-item lookup entries from the server proxy, wraps each model in a view model linked
' back to this collection, and exposes both the full list and a filtered view. Loading replaces
' VMLK through its setter, may auto-select an item, and then announces that the filtered view has
' changed. The filtered view is recomputed on every read, so it always reflects the current list
' and filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKTortenixFormItemViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKTortenixFormItemViewModel)
    ReadOnly Property VMFilteredLK As IEnumerable(Of LKTortenixFormItemViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is read as GUID text and narrows the
            ' list to the item with that ID.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
            End If
            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If
                Dim Res = GetFilteredLKList()
                ' When the base filter yields Nothing, the whole list is shown unfiltered; any
                ' exception inside the Try makes the view Nothing.
                If Res Is Nothing Then
                    Return VMLK
                Else
                    Return Res
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Property VMLK As ObservableCollection(Of LKTortenixFormItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTortenixFormItemViewModel))
            ' Detaching from the old collection first stops it from still raising events into this
            ' object.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' FirstOrDefault with ?. makes an ID that is not in the list a no-op.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rq = Await New TortenixFormItemProxy().TortenixFormItemLookupAsync(Predicate)
        ' A failed reply still leaves an empty, non-null list for consumers.
        If rq.Success = False Then
            VMLK = New ObservableCollection(Of LKTortenixFormItemViewModel)
        Else
            VMLK = New ObservableCollection(Of LKTortenixFormItemViewModel)
            For Each m In rq.ModelList
                VMLK.Add(New LKTortenixFormItemViewModel With {.LKTortenixFormItemModel = m, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is derived from VMLK, so it needs its own notification.
        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return rq
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Only a shown, non-archived item qualifies; if none does, Nothing is passed.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
