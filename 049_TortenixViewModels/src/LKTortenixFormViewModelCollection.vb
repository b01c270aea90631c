' Keeps the form lookup list and serves a filtered, size-limited view of it for selection.
' LoadLookupItemsAsync rebuilds vmLK from TortenixFormProxy results, wrapping each model in an
' LKTortenixFormViewModel tied back to this collection. It then raises vmFilteredLK and picks a
' default entry through SetSelected. vmFilteredLK applies EnsembleViewModel's archive and
' take-count settings to either the base filter result or a prefix match on TortenixFormDsc.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKTortenixFormViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTortenixFormViewModel)

#Region "Public Properties"
    ''' <summary>
    ''' When the base filter returns a sequence, only archive exclusion and the LookupTakeNo limit
    ''' are added. Otherwise the property keeps entries whose TortenixFormDsc starts with LKFilter,
    ''' ignoring case. For example, filter "ab" with LookupTakeNo 2 and IncludeArchive False yields
    ''' at most the first two non-archived entries starting with "ab" or "AB". Any exception, such
    ''' as from a Nothing description or filter string, yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKTortenixFormViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim FilterResult As IEnumerable(Of LKTortenixFormViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKTortenixFormViewModel))
                If FilterResult IsNot Nothing Then
                    ' Do the filer here
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilterResult.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return FilterResult.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    ' This branch materializes its result with ToList. The base-filter branch
                    ' above returns a deferred query that runs again each time it is enumerated.
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.TortenixFormDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.TortenixFormDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Replacing the list moves the CollectionChanged subscription from the old instance to the new
    ''' one.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKTortenixFormViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKTortenixFormViewModel))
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

#Region "Constructors"
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "Public functions"
    ''' <summary>
    ''' Index -1 picks the first shown, non-archived entry of the filtered view, which is already
    ''' capped by LookupTakeNo. Other indexes count positions in that same capped view, and an index
    ''' past its end gives Nothing.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
#End Region

#Region "Overridden functions"
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Searches the full vmLK, not the filtered view, so entries hidden by the filter or the
        ' take limit are still refreshed.
        Dim ModifiedItem As LKTortenixFormViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If ModifiedItem IsNot Nothing Then
            ModifiedItem.LookupChanged("")
        End If
    End Sub
#End Region

#Region "Load Items Functions"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim TortenixFormProxy As New TortenixFormProxy
        Dim vmReplyCOntext = Await TortenixFormProxy.TortenixFormLookupAsync(Predicate, UseMaster)
        ' A failed reply still resets the list to empty and is returned unchanged to the caller.
        If vmReplyCOntext.Success = False Then
            vmLK = New ObservableCollection(Of LKTortenixFormViewModel)
        Else
            vmLK = New ObservableCollection(Of LKTortenixFormViewModel)
            For Each LK As LKTortenixFormModel In vmReplyCOntext.ModelList
                Dim newLK As New LKTortenixFormViewModel
                newLK.LKTortenixFormModel = LK
                newLK.ParentCollection = Me
                vmLK.Add(newLK)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' With no entries loaded, SetSelected is skipped and CurrentLKModel keeps its previous
        ' value.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return vmReplyCOntext
    End Function
#End Region

End Class
