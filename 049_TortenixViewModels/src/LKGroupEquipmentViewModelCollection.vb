' Holds the group equipment lookup list and exposes a filtered, size-capped view of it for
' selection. LoadLookupItemsAsync rebuilds vmLK from the server, links each item back to this
' collection, announces vmFilteredLK and then picks a default current item through SetSelected.
' The filtered view follows the base class's filter text, its archive switch and its take limit.
' RefreshModifiedItem lets a changed record update its own entry.
#Region "Imports"
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

#End Region 'Imports

Public Class LKGroupEquipmentViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Properties"

#Region "Filtered List"
  ''' <summary>
  ''' Returns Nothing when nothing is loaded or when building the query throws. A list from
  ''' GetFilteredLKList takes precedence; otherwise only items whose GroupEquipmentDsc starts with
  ''' LKFilter, ignoring case, are kept. Archived items are dropped unless IncludeArchive is set,
  ''' and the result is capped at LookupTakeNo. For example, 120 matches with a cap of 50 give the
  ''' first 50.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKGroupEquipmentViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      Try
        Dim list As IEnumerable(Of LKGroupEquipmentViewModel) = GetFilteredLKList()
        If list IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return list.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return list.Where(Function(x As LKGroupEquipmentViewModel) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return vmLK.Where(Function(x As LKGroupEquipmentViewModel) x.GroupEquipmentDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmLK.Where(Function(x As LKGroupEquipmentViewModel) (x.GroupEquipmentDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property
#End Region ' Filtered List

  Private m_vmLK As ObservableCollection(Of LKGroupEquipmentViewModel)
  Public Property vmLK() As ObservableCollection(Of LKGroupEquipmentViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKGroupEquipmentViewModel))
      ' Detaching from the old collection before the swap stops a replaced list from still calling
      ' ListChanged. The new list is then attached and the change is announced.
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      m_vmLK = value

      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      RaisePropertyChanged(NameOf(vmLK))
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
    'Any action to lk list changed
  End Sub

#End Region 'Properties

#Region "Methods"

  Public Sub SetSelected(Index As Integer)
    ' An index of -1 asks for a default: the first filtered item that is shown and not archived,
    ' or Nothing if there is none. Any other index is a position in the filtered view, not in
    ' vmLK.
    If Index = -1 Then
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK(Index)
    End If
  End Sub

#Region "Refresh List" 'track changes upon the model

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Searches the full list rather than the filtered view, so items filtered out still refresh.
    ' An unknown ID does nothing.
    Dim s As LKGroupEquipmentViewModel = vmLK.Where(Function(LK As LKGroupEquipmentViewModel) LK.ID = ID).FirstOrDefault
    If s IsNot Nothing Then s.LookupChanged("")
  End Sub

#End Region 'Refresh List

#Region "Pull Client Data from Server"

#Region "Load LookupItems" 'pull from server

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim lkProxy As New GroupEquipmentProxy

    Dim LKModelReply As ServerLKModelListReplyContext(Of LKGroupEquipmentModel) = Await lkProxy.GroupEquipmentLookupAsync(Predicate, UseMaster)
    ' Both branches install a fresh collection through the vmLK setter, so the handler moves over.
    ' A failed load leaves an empty list rather than stale items.
    If Not LKModelReply.Success Then
      vmLK = New ObservableCollection(Of LKGroupEquipmentViewModel)
    Else
      vmLK = New ObservableCollection(Of LKGroupEquipmentViewModel)
      For Each modelLK As LKGroupEquipmentModel In LKModelReply.ModelList
        Dim ovmLK As New LKGroupEquipmentViewModel
        ovmLK.LKGroupEquipmentModel = modelLK
        ' ParentCollection links each item back to this collection.
        ovmLK.ParentCollection = Me
        vmLK.Add(ovmLK)
      Next
    End If

    ' The filtered view is announced once, after the list is complete. The server reply is
    ' returned unchanged, whether it succeeded or failed.
    RaisePropertyChanged(NameOf(vmFilteredLK))
    If vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return LKModelReply
  End Function

#End Region 'Load LookupItems

#End Region 'Pull Client Data from Server

#End Region 'Methods

End Class
