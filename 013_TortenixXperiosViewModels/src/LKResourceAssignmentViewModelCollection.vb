' Loads resource-assignment lookup models through the proxy, wraps each in a view model linked
' back to this collection, and exposes a filtered view of them. LoadLookupItemsAsync replaces
' VMLK, whose setter moves the change handler to the new list. It then may auto-select an item and
' announces a change to VMFilteredLK. Selection always works on that filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKResourceAssignmentViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKResourceAssignmentViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceAssignmentViewModel)
        Get
            'first, check that the filterID is welformed
            If LKFilter.Length = 36 Then
                If LKFilter.Substring(8, 1) = "-" Then
                    Return VMLK.Where(Function(x)
                                          Return x.ID = Guid.Parse(LKFilter)
                                      End Function)
                End If
            End If
            'otherwise try the predicate filter
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim vmList As IEnumerable(Of LKResourceAssignmentViewModel) = GetFilteredLKList()
                ' Nothing from GetFilteredLKList means no predicate filtering applies, so the
                ' whole list is returned.
                If vmList IsNot Nothing Then Return vmList
                Return VMLK
            Catch ex As Exception
                ' Any failure while filtering yields Nothing instead of propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKResourceAssignmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceAssignmentViewModel))
            ' The old list is unhooked before the swap, so a replaced collection no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Expects VMLK to hold an item with this ID.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rc As ServerLKModelListReplyContext(Of LKResourceAssignmentModel) = Await (New ResourceAssignmentProxy()).ResourceAssignmentLookupAsync(Predicate)
        ' A failed reply still leaves an empty list, and rc is returned either way so the caller
        ' can inspect it.
        If Not rc.Success Then
            VMLK = New ObservableCollection(Of LKResourceAssignmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKResourceAssignmentViewModel)
            For Each item In rc.ModelList
                VMLK.Add(New LKResourceAssignmentViewModel() With {.LKResourceAssignmentModel = item, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection passes -1, which picks the first shown, non-archived item.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return rc
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            ' Index counts positions in the filtered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
