' Loads group lookup items through GroupProxy into view models and exposes them as a filtered,
' size-limited sequence for selection. Filtering starts from the base class's filtered list. When
' that gives Nothing, it uses a case-insensitive prefix match of GroupDsc against LKFilter
' instead. In both paths, archived items are hidden unless EnsembleViewModel.IncludeArchive is
' set, and the count is capped at EnsembleViewModel.LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

Public Class LKGroupViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Any exception during filtering yields Nothing instead of propagating to the binding.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKGroupViewModel)
        Get
            If Me.vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim vmList As IEnumerable(Of LKGroupViewModel) = Me.GetFilteredLKList
                If vmList IsNot Nothing Then
                    ' With IncludeArchive set, archived items stay in; Take only limits the count.
                    ' If LookupTakeNo is 50, at most the first 50 matches are returned.
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmList.Take(EnsembleViewModel.LookupTakeNo)
                    End If
                    Return vmList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' Both sides are lowercased, so a filter of "ab" matches a GroupDsc of
                        ' "Abc", because "abc" starts with "ab".
                        Return Me.vmLK.Where(Function(x) x.GroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return Me.vmLK.Where(Function(x) x.GroupDsc.ToLower.StartsWith(Me.LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKGroupViewModel)
    ''' <summary>
    ''' The setter detaches ListChanged from the previous collection before attaching it to the new
    ''' one, so a replaced list no longer raises events here.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKGroupViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupViewModel))
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Index -1 picks the first filtered item that is shown and not archived. Otherwise it takes
    ''' the item at that position in the filtered, size-limited sequence.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Looks up the loaded item with the given ID and asks it to re-notify through
        ' LookupChanged.
        Dim vmLK As LKGroupViewModel = (From LK As LKGroupViewModel In Me.vmLK Where LK.ID = ID).FirstOrDefault
        vmLK.LookupChanged("")
    End Sub

    ''' <summary>
    ''' On a failed lookup vmLK becomes an empty collection. The proxy reply is returned as-is so
    ''' the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DP As GroupProxy = New GroupProxy
        Dim LKlist As ServerLKModelListReplyContext(Of LKGroupModel) = Await DP.GroupLookupAsync(Predicate, UseMaster)
        If LKlist.Success = False Then
            Me.vmLK = New ObservableCollection(Of LKGroupViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKGroupViewModel)
            For Each item As LKGroupModel In LKlist.ModelList
                Me.vmLK.Add(New LKGroupViewModel With {.LKGroupModel = item, .ParentCollection = Me})
            Next
        End If
        ' Raised after filling, because vmLK was announced while still empty.
        Me.RaisePropertyChanged("vmFilteredLK")
        If Me.vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If
        Return LKlist
    End Function
End Class
