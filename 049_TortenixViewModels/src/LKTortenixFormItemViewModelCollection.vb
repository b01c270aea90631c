' Holds the lookup list of form item view models, rebuilt from TortenixFormItemProxy, and exposes
' a filtered view of it for binding. LoadLookupItemsAsync replaces vmLK and links each item back
' through ParentCollection. It then announces vmFilteredLK and selects the first visible,
' non-archived entry through SetSelected.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKTortenixFormItemViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "VIEW MODEL COLLECTIONS"

    Private m_vmLK As ObservableCollection(Of LKTortenixFormItemViewModel)

    ''' <summary>
    ''' Returns Nothing when no list is loaded or when filtering throws. Otherwise it returns
    ''' GetFilteredLKList's result, or the whole vmLK when that result is Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTortenixFormItemViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim _filteredList = GetFilteredLKList()
                If Not _filteredList Is Nothing Then Return _filteredList
                Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The setter detaches ListChanged from the old collection before attaching it to the new one,
    ''' so a replaced list no longer calls back into this object.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKTortenixFormItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTortenixFormItemViewModel))
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

#Region "Selection Functions"

    ''' <summary>
    ''' Index -1 picks the first filtered item with ShowItem True and Archive False, or Nothing if
    ''' none qualifies. Any other Index reads that position of vmFilteredLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full vmLK rather than the filtered view; the ?. makes an unknown ID a
        ' no-op.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Always replaces vmLK, with an empty list when the proxy call fails. The proxy reply is
    ''' returned in both cases, so callers still see a failure.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "",
                                            Optional UseMaster As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim _Proxy As New TortenixFormItemProxy
        Dim _vmLKTortenixFormItemReply = Await _Proxy.TortenixFormItemLookupAsync(Predicate, UseMaster)
        If Not _vmLKTortenixFormItemReply.Success Then
            'Recover from Network Error
            vmLK = New ObservableCollection(Of LKTortenixFormItemViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTortenixFormItemViewModel)
            For Each LKTortenixFormItemModel In _vmLKTortenixFormItemReply.ModelList
                Dim L As New LKTortenixFormItemViewModel
                L.LKTortenixFormItemModel = LKTortenixFormItemModel
                L.ParentCollection = Me
                vmLK.Add(L)
            Next
        End If
        'Force the view to use the filtered list
        RaisePropertyChanged("vmFilteredLK")
        ' Selection is skipped for an empty list, so CurrentLKModel keeps its previous value.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return _vmLKTortenixFormItemReply
    End Function

#End Region

End Class
