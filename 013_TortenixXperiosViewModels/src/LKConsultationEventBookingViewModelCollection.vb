' Holds lookup view models for consultation event bookings, fills them from a data proxy, and
' exposes a filtered view that can also select an item. LoadLookupItemsAsync swaps in a fresh
' collection through the VMLK setter, which moves the change handler to the new collection. It
' then may auto-select an item and signals that the filtered view has changed. Selection reads
' VMFilteredLK, so it depends on the current filter text.
Imports Tortenix.Xperios.Core

Public Class LKConsultationEventBookingViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Filtered LK view models
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKConsultationEventBookingViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 that parses as an ID is taken as a
            ' pasted ID and matched exactly by ID instead of by text.
            Dim filterID As Guid
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, filterID) Then
                'This is likely a GUID
                Return VMLK.Where(Function(x) x.ID = filterID)
            Else
                ' On the text path, a missing VMLK gives Nothing. If GetFilteredLKList returns
                ' Nothing, the full list is returned. Any exception also gives Nothing.
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim filteredLKList As IEnumerable(Of LKConsultationEventBookingViewModel) = GetFilteredLKList()
                    If filteredLKList Is Nothing Then Return VMLK
                    Return filteredLKList
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Dim m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKConsultationEventBookingViewModel)

    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKConsultationEventBookingViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKConsultationEventBookingViewModel))
            ' The handler is taken off the old collection first, so only the current collection
            ' calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Tells bound views that the whole collection instance was replaced.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
        'Handel changes to the collection
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed. If no item matches, the ?. operator
        ' makes this do nothing.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged()
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        'Template Code
        Dim reply = Await New DataProxy.ConsultationEventBookingProxy().ConsultationEventBookingLookupAsync(Predicate)
        ' Both branches start from a new empty collection, so a failed lookup clears the earlier
        ' items.
        If reply.Success = False Then
            VMLK = New ObjectModel.ObservableCollection(Of LKConsultationEventBookingViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKConsultationEventBookingViewModel)
            For Each lkitem In reply.ModelList
                ' Each model is wrapped with a reference back to this collection as its parent.
                VMLK.Add(New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = lkitem, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            'Auto select the first item in the lookup list
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK has no backing field, so this notice makes bindings read the new list
        ' again.
        RaisePropertyChanged("VMFilteredLK")

        Return reply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As System.Int32) As Task
        ' With -1, the first filtered item that is shown and not archived is chosen, or Nothing if
        ' there is none.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
