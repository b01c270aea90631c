' Holds the business type view models loaded for a lookup and exposes a filtered, size-limited
' view of them. LoadLookupItemsAsync fills VMLK from BusinessTypeProxy and can auto-select an
' item. VMFilteredLK is recomputed on every read from the base class's filter text, IncludeArchive
' and LookupTakeNo settings. SetSelectedAsync picks its item from that filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKBusinessTypeViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing store for VMLK; the setter keeps the CollectionChanged subscription on whichever
    ''' instance is current.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKBusinessTypeViewModel)

    '''<summary>
    ''' Gets the collection of LK Items that are currently loaded
    ''' <seealso cref="VMLK"/>
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKBusinessTypeViewModel)
        Get
            'If guid then
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' A filter that is 36 characters long with a hyphen at index 8 is treated as an
                ' ID, and items are matched by ID text ignoring case. Neither the archive filter
                ' nor LookupTakeNo is applied on this path.
                Return (From x In VMLK Where x.ID.ToString.ToLower = LKFilter.ToLower)
            End If
            Try

                If VMLK Is Nothing Then Return Nothing
                ' A list from GetFilteredLKList takes priority. Only when it is Nothing does the
                ' code fall back to matching descriptions that start with the filter text,
                ' ignoring case; for example, "ch" matches "Choir" but not "Church Choir" when
                ' read as "Church"...
                Dim filtered = CType(GetFilteredLKList(), IEnumerable(Of LKBusinessTypeViewModel))
                If filtered IsNot Nothing Then
                    If IncludeArchive Then
                        Return (From x In filtered Take LookupTakeNo)
                    Else
                        Return (From x In filtered Where x.Archive = False Take LookupTakeNo)
                    End If
                Else
                    If IncludeArchive Then
                        Return (From x In VMLK Where x.BusinessTypeDsc.ToLower.StartsWith(LKFilter.ToLower) Take LookupTakeNo)
                    Else
                        Return (From x In VMLK Where x.BusinessTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False Take LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while filtering makes the property return Nothing rather than
                ' propagate.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKBusinessTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKBusinessTypeViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced list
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
        ' Only the first item with a matching ID is refreshed; an unknown ID does nothing.
        Dim item = (From x In VMLK Where x.ID = ID).FirstOrDefault
        If item IsNot Nothing Then item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply = Await (New BusinessTypeProxy).BusinessTypeLookupAsync(Predicate)
        If reply.Success = False Then
            ' Failure still installs a new empty collection, so bindings never see the previous
            ' results after a failed load.
            VMLK = New ObservableCollection(Of LKBusinessTypeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKBusinessTypeViewModel)
            For Each model In reply.ModelList
                ' Each item gets a back-reference to this collection through ParentCollection.
                VMLK.Add(New LKBusinessTypeViewModel With {.LKBusinessTypeModel = model, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Passing -1 selects the first non-archived item of the filtered view.
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed rather than stored, so its change must be announced explicitly
        ' after VMLK is replaced.
        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.Archive = False).FirstOrDefault)
        Else
            ' The index is a position in the filtered view, not in VMLK; an out-of-range index
            ' passes Nothing to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
