' Loads prospectus lookup items through ProspectusProxy and wraps each model in a view model that
' points back to this collection. LoadLookupItemsAsync replaces vmLK through its setter and
' announces vmFilteredLK, then selects a default item. vmFilteredLK uses GetFilteredLKList when
' that returns a sequence, otherwise a prefix match on LKFilter. Archived items are dropped unless
' IncludeArchive is set, and at most LookupTakeNo items are returned.
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Public Class LKProspectusViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKProspectusViewModel)
        Get
            ' Before any load this yields Nothing, and an exception during filtering also yields
            ' Nothing.
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim tmp As IEnumerable(Of LKProspectusViewModel) = GetFilteredLKList()
                If tmp IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return tmp.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return tmp.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so the prefix test ignores case: filter "ab"
                        ' matches "Abacus".
                        Return vmLK.Where(Function(x) x.ProspectusDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ProspectusDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKProspectusViewModel)
    Public Property vmLK As ObservableCollection(Of LKProspectusViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKProspectusViewModel))
            ' The handler is detached from the old collection before the swap, so each list
            ' carries the handler at most once.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' With -1, the first item that is shown and not archived becomes current, or Nothing
            ' if none qualifies.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' Index counts positions in the filtered, capped sequence, not in vmLK.
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim MDLProxy As New ProspectusProxy
        Dim _rtnModels As ServerLKModelListReplyContext(Of LKProspectusModel) = Await MDLProxy.ProspectusLookupAsync(Predicate, UseMaster)
        If _rtnModels.Success Then
            ' Assigning through the property rewires the CollectionChanged handler and raises the
            ' vmLK notification.
            vmLK = New ObservableCollection(Of LKProspectusViewModel)
            For Each Mdl In _rtnModels.ModelList
                Dim LKVM As New LKProspectusViewModel
                LKVM.LKProspectusModel = Mdl
                LKVM.ParentCollection = Me
                vmLK.Add(LKVM)
            Next
        Else
            ' A failed reply still leaves an empty collection, so vmLK is not Nothing after a
            ' load.
            vmLK = New ObservableCollection(Of LKProspectusViewModel)
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Auto-selection happens only when at least one item was loaded.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return _rtnModels
    End Function

End Class
