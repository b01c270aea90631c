' Holds the VAT code lookup list as view models built from server data and exposes a filtered,
' size-limited view of it for pickers. LoadLookupItemsAsync replaces vmLK, wraps each model with
' this collection as parent, signals that the filtered view changed and then picks a default
' through SetSelected. The filtered view leaves archived items out unless IncludeArchive is set,
' while the default selection skips them regardless.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKVATCodeViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKVATCodeViewModel)

#Region "Properties"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVATCodeViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A base filter result takes priority; otherwise items match by a case-insensitive
                ' prefix of VATCodeDsc against LKFilter. The query is lazy, so it is evaluated
                ' again each time the view is enumerated.
                Dim _filteredLK As IEnumerable(Of LKVATCodeViewModel) = Me.GetFilteredLKList
                If _filteredLK IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return _filteredLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        ' For example, with LookupTakeNo of 10 and IncludeArchive off, 15 matches
                        ' of which 3 are archived yield the first 10 of the other 12.
                        Return _filteredLK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.VATCodeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.VATCodeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKVATCodeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of LKVATCodeViewModel))
            ' Unhooks the old collection before hooking the new one, so a replaced list no longer
            ' raises events into this object.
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
        ' -1 asks for a default: the first filtered item with ShowItem set that is not archived,
        ' or Nothing if there is none. Any other Index is a position in the filtered view, not in
        ' vmLK.
        If Index = -1 Then
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID must belong to an item in vmLK, since the first match is used without a Nothing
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
        Dim _VATCodeproxy As New VATCodeProxy
        Dim _serverReply As ServerLKModelListReplyContext(Of LKVATCodeModel) = Await _VATCodeproxy.VATCodeLookupAsync(Predicate, UseMaster)

        'Set the VATCode list
        vmLK = New Collections.ObjectModel.ObservableCollection(Of LKVATCodeViewModel)
        If _serverReply.Success Then
            For Each vmb In _serverReply.ModelList
                Dim LKVMItem As New LKVATCodeViewModel
                LKVMItem.LKVATCodeModel = vmb
                LKVMItem.ParentCollection = Me
                vmLK.Add(LKVMItem)
            Next
        End If
        ' vmFilteredLK is computed, so it needs its own change notice after the list is rebuilt.
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then SetSelected(-1)

        Return _serverReply

    End Function

#End Region

End Class
