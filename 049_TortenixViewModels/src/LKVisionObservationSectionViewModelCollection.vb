' Holds the lookup list of vision observation section view models, loads it through the data proxy
' and exposes a filtered, size-capped view of it for selection. LoadLookupItemsAsync rebuilds
' vmLK, announces that vmFilteredLK changed, then picks a default current item through
' SetSelected, which reads that filtered view. The ensemble's IncludeArchive and LookupTakeNo
' settings shape every filtered result.
Option Strict On
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionObservationSectionViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionObservationSectionViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            ' A list from GetFilteredLKList takes precedence. Otherwise vmLK is matched by a
            ' case-insensitive prefix on the description, so an LKFilter of "ab" keeps "ABC" but
            ' not "XAB". Archived items are dropped unless IncludeArchive is set, at most
            ' LookupTakeNo items are returned, and any exception yields Nothing.
            Try
                Dim list = CType(GetFilteredLKList(), IEnumerable(Of LKVisionObservationSectionViewModel))
                If list IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return list.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return list.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.VisionObservationSectionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.VisionObservationSectionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKVisionObservationSectionViewModel)
    Public Property vmLK As ObservableCollection(Of LKVisionObservationSectionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationSectionViewModel))
            ' Detaches from the old collection before attaching to the new one, so a replaced
            ' collection no longer calls ListChanged.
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
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Sub SetSelected(Index As Integer)
        ' An index of -1 picks a default: the first filtered item that is shown and not archived,
        ' or Nothing when none qualifies. Any other index selects that position in the filtered
        ' view, giving Nothing when it is out of range.
        If Index = -1 Then
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
            Exit Sub
        End If
        Me.CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full vmLK rather than the filtered view, so an item hidden by the filter is
        ' still refreshed.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim sProxy As New VisionObservationSectionProxy
        Dim result = Await sProxy.VisionObservationSectionLookupAsync(Predicate, UseMaster)
        If result.Success = False Then
            ' A failed load still assigns an empty collection, so vmLK is not Nothing after any
            ' load.
            vmLK = New ObservableCollection(Of LKVisionObservationSectionViewModel)
        Else
            ' The collection is assigned before it is filled, so each Add raises CollectionChanged
            ' through the handler just attached.
            vmLK = New ObservableCollection(Of LKVisionObservationSectionViewModel)
            For Each LK In result.ModelList
                Dim vmLKVisionObservationSection As New LKVisionObservationSectionViewModel
                vmLKVisionObservationSection.LKVisionObservationSectionModel = LK
                ' ParentCollection links each item back to this collection before it is added.
                vmLKVisionObservationSection.ParentCollection = Me
                vmLK.Add(vmLKVisionObservationSection)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' A default item is chosen only when something was loaded; the proxy result is returned
        ' unchanged whether or not the load succeeded.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return result
    End Function
End Class
