' Holds the venue room lookup list as view models built from server data and exposes it for
' binding. Its filtered view applies no text, archive or size limit of its own; it only swaps in
' the base filter result when one exists. LoadLookupItemsAsync rebuilds vmLK, parents each item to
' this collection, notifies the filtered view and then selects a default through SetSelected.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKVenueRoomViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKVenueRoomViewModel)

#Region "Properties"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVenueRoomViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim _filteredLK As IEnumerable(Of LKVenueRoomViewModel) = Me.GetFilteredLKList
                ' A non-null base filter result is returned as is; otherwise the whole vmLK is
                ' returned, archived rooms included.
                If _filteredLK IsNot Nothing Then Return _filteredLK Else Return vmLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKVenueRoomViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of LKVenueRoomViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Sets the selected LK model
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Even though the filtered view keeps archived rooms, the default chosen for -1 skips
            ' them and any with ShowItem off.
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Expects the ID to be present in vmLK, since the first match is used without a Nothing
        ' check.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Loads the LK model collection from the server, with or without a predicate
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        'Initialise Proxy
        Dim _venueroomproxy As New VenueRoomProxy
        Dim _serverReply As ServerLKModelListReplyContext(Of LKVenueRoomModel) = Await _venueroomproxy.VenueRoomLookupAsync(Predicate, UseMaster)

        'Set the VenueRoom list
        vmLK = New Collections.ObjectModel.ObservableCollection(Of LKVenueRoomViewModel)
        If _serverReply.Success Then
            For Each vmb In _serverReply.ModelList
                Dim LKVMItem As New LKVenueRoomViewModel
                LKVMItem.LKVenueRoomModel = vmb
                LKVMItem.ParentCollection = Me
                vmLK.Add(LKVMItem)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then SetSelected(-1)

        Return _serverReply

    End Function

#End Region

End Class
