' Holds disability lookup items as view models and serves a filtered, size-limited slice of them
' for selection. LoadLookupItemsAsync rebuilds vmLK from the proxy, then announces vmFilteredLK
' and picks a default current item through SetSelected. vmFilteredLK prefers the base class's
' filtered list; otherwise it matches LKFilter as a case-insensitive prefix of each description.
' Archived items are dropped unless IncludeArchive is set.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKDisabilityViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKDisabilityViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDisabilityViewModel)
        Get
            Try

                If vmLK Is Nothing Then Return Nothing

                ' The base filtered list is cast to this item type. If it is Nothing, the prefix
                ' match below is used instead, so filter "he" matches "Hearing" but not "Deaf
                ' hearing". Both branches return deferred queries capped at LookupTakeNo.
                Dim tmpLK = CType(GetFilteredLKList(), IEnumerable(Of LKDisabilityViewModel))
                If tmpLK IsNot Nothing Then
                    Return If(EnsembleViewModel.IncludeArchive, tmpLK.Take(EnsembleViewModel.LookupTakeNo), tmpLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo))
                Else
                    Return If(EnsembleViewModel.IncludeArchive, vmLK.Where(Function(x) x.DisabilityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo),
                        vmLK.Where(Function(x) x.DisabilityDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo))
                End If

            Catch ex As Exception
                ' Any failure here, such as a failed cast, returns Nothing instead of propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKDisabilityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(Value As ObservableCollection(Of LKDisabilityViewModel))
            ' Moving the handler from the old collection to the new one stops a replaced
            ' collection from still calling ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' An index of -1 means pick a default: the first visible, non-archived filtered item,
            ' or Nothing if there is none.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' An index past the end of the filtered list selects Nothing rather than throwing.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim tmpItem As LKDisabilityViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If tmpItem IsNot Nothing Then
            ' Only an item with a matching ID is refreshed. An unknown ID does nothing.
            tmpItem.LookupChanged("")
        End If
    End Sub

#Region "Methods"

    <DebuggerStepThrough> Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dp As New Tortenix.DataProxy.DisabilityProxy
        Dim srcRV As ServerLKModelListReplyContext(Of LKDisabilityModel) = Await dp.DisabilityLookupAsync(Predicate, UseMaster)
        If srcRV.Success = False Then
            ' On failure the list is still replaced, with an empty collection, so bindings stop
            ' showing earlier items.
            vmLK = New ObservableCollection(Of LKDisabilityViewModel)
        Else
            vmLK = New ObservableCollection(Of LKDisabilityViewModel)
            For Each vm As LKDisabilityModel In srcRV.ModelList
                Dim tmpVM As New LKDisabilityViewModel
                tmpVM.LKDisabilityModel = vm
                ' ParentCollection links each new item back to this collection.
                tmpVM.ParentCollection = Me
                vmLK.Add(tmpVM)
            Next
        End If
        ' vmFilteredLK has no setter, so its change is announced here after vmLK is rebuilt. A
        ' default selection follows only when items exist, and the reply is returned whether or
        ' not the load succeeded.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        Return srcRV
    End Function
#End Region

End Class
