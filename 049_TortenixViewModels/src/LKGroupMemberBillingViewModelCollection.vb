' Holds the lookup list of group member billing view models and exposes a filtered view of it for
' binding. LoadLookupItemsAsync fetches models through the proxy, wraps each one with this
' collection as its parent, assigns the new list through vmLK, and then selects the first shown,
' non-archived entry. The vmLK setter moves the CollectionChanged handler to the new list and
' raises change notification. vmFilteredLK defers to the base class filter and returns the whole
' list when no filter applies.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKGroupMemberBillingViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel)
        Get
            If Me.vmLK Is Nothing Then Return Nothing

            Try
                ' GetFilteredLKList returns Nothing when there are no search criteria. Any
                ' exception, including a failed cast, makes this property return Nothing.
                Dim data As IEnumerable(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel) = CType(Me.GetFilteredLKList(), IEnumerable(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel))
                If data IsNot Nothing Then Return data
                'no search criteria
                Return Me.vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of Tortenix.ViewModels.LKGroupMemberBillingViewModel))
            ' Unhooking the old list before replacing it stops a discarded collection from still
            ' calling ListChanged.
            If (Not (Me.m_vmLK Is Nothing)) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If (Not (Me.m_vmLK Is Nothing)) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            MyBase.RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)

        If Index = -1 Then
            ' Index -1 picks the first item with ShowItem set and Archive cleared, or Nothing if
            ' no item qualifies. Any other index addresses the filtered sequence, not vmLK.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' The null-conditionals turn a missing list or an unknown ID into a no-op.
        Me.vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Async Overrides Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy As New Tortenix.DataProxy.GroupMemberBillingProxy
        Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupMemberBillingModel) = Await proxy.GroupMemberBillingLookupAsync(Predicate, UseMaster)
        If Not ServerReply.Success Then
            ' A failed load still replaces the list with an empty one, so stale items are dropped.
            ' The reply is returned to the caller either way.
            Me.vmLK = New ObservableCollection(Of LKGroupMemberBillingViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKGroupMemberBillingViewModel)
            For Each LK As LKGroupMemberBillingModel In ServerReply.ModelList
                Dim vmLK As New LKGroupMemberBillingViewModel
                vmLK.LKGroupMemberBillingModel = LK
                vmLK.ParentCollection = Me
                Me.vmLK.Add(vmLK)
            Next
        End If
        MyBase.RaisePropertyChanged("vmFilteredLK")
        ' Here vmLK means the property, because the loop's local of the same name is out of scope.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return ServerReply
    End Function

End Class
