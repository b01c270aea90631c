' Holds the lookup list of vision assignment view models, loads it through the server proxy,
' filters it and selects the current item. LoadLookupItemsAsync replaces VMLK wholesale, which
' re-attaches the change handler and raises notifications. It then optionally auto-selects through
' SetSelectedAsync, which picks from VMFilteredLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKVisionAssignmentViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionAssignmentViewModel)
        Get
            ' A filter shaped like GUID text (36 characters with a hyphen at the ninth position)
            ' restricts the list to the item with that ID instead of applying the normal
            ' filtering.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then 'Check for GUID and Show Only this item
                Return VMLK.Where(Function(y) y.ID = Guid.Parse(LKFilter))
            End If

            Try
                If VMLK Is Nothing Then
                    Return Nothing
                End If

                Dim vmF As IEnumerable(Of LKVisionAssignmentViewModel) = CType(Me.GetFilteredLKList, IEnumerable(Of LKVisionAssignmentViewModel))

                ' A null filtered result means no filter applies, so the whole list is returned;
                ' any exception yields Nothing.
                If vmF Is Nothing Then
                    Return VMLK
                Else
                    Return vmF
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Get

    End Property

    Private m_vmLK As ObservableCollection(Of LKVisionAssignmentViewModel)
    Public Property VMLK() As ObservableCollection(Of LKVisionAssignmentViewModel)
        Get
            VMLK = m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKVisionAssignmentViewModel))
            ' Detaches from the old list before replacing it, so that list's changes no longer
            ' reach this object.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Expects an item with this ID in VMLK; the first match is told its lookup changed.
        Dim Item As LKVisionAssignmentViewModel = Me.VMLK.Where(Function(Y) Y.ID = ID).FirstOrDefault()
        Item.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply = Await New DataProxy.VisionAssignmentProxy().VisionAssignmentLookupAsync(Predicate)

        If reply.Success = False Then
            ' A failed lookup still installs an empty list rather than keeping the old items.
            VMLK = New ObservableCollection(Of LKVisionAssignmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKVisionAssignmentViewModel)

            For Each Model In reply.ModelList
                ' Each item gets this collection as its parent.
                VMLK.Add(New LKVisionAssignmentViewModel() With {.LKVisionAssignmentModel = Model, .ParentCollection = Me})
            Next
        End If

        If AutoSelect Then
            ' Index -1 selects the first shown, non-archived item.
            If VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return reply
    End Function

    '***-Overrides SetSelected Event-***
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' And evaluates both conditions; an empty match passes Nothing to
            ' SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' ElementAtOrDefault yields Nothing for an out-of-range index instead of throwing.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function

End Class
