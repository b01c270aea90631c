' Holds an ethnic-group lookup list. LoadLookupItemsAsync fetches models through EthnicGroupProxy,
' wraps each one in an LKEthnicGroupViewModel linked back to this collection, stores them in vmLK
' and selects a default. Views read vmFilteredLK, which narrows that list by the filter, the
' archive setting and LookupTakeNo, and SetSelected picks CurrentLKModel from it.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Class LKEthnicGroupViewModelCollection : Inherits LKBaseViewModelCollection

#Region "Properties"
  Private m_vmLK As ObservableCollection(Of LKEthnicGroupViewModel)
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKEthnicGroupViewModel)
    Get
      If vmLK Is Nothing Then Return Nothing
      ' The Where and Take queries are deferred, so this Try only guards building them. Errors
      ' inside the lambdas surface later, when the caller enumerates the result.
      Try
        ' A list from GetFilteredLKList takes precedence. Only when it is Nothing is vmLK filtered
        ' here, by a case-insensitive prefix match: an LKFilter of "as" keeps "Asian" but not
        ' "Basque".
        Dim oAns As IEnumerable(Of LKEthnicGroupViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKEthnicGroupViewModel))
        If oAns IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return oAns.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return oAns.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            Return vmLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property
  Public Property vmLK As ObservableCollection(Of LKEthnicGroupViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKEthnicGroupViewModel))
      ' The handler is detached from the outgoing collection before the replacement, so the old
      ' list no longer calls back into this object.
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

#End Region

#Region "Methods"
  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      ' An index of -1 picks the first filtered item that has ShowItem set and is not archived.
      ' Any other index takes the item at that position in the filtered list, or Nothing when the
      ' index is out of range.
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End If
  End Sub
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim LK As LKEthnicGroupViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
    If LK IsNot Nothing Then LK.LookupChanged()
  End Sub
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim DP As New EthnicGroupProxy
    Dim srx As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await DP.EthnicGroupLookupAsync(Predicate, UseMaster)
    If Not srx.Success Then
      vmLK = New ObservableCollection(Of LKEthnicGroupViewModel)
    Else
      vmLK = New ObservableCollection(Of LKEthnicGroupViewModel)
      For Each itm In srx.ModelList
        Dim tempVM As New LKEthnicGroupViewModel With {.LKEthnicGroupModel = itm, .ParentCollection = Me}
        vmLK.Add(tempVM)
      Next
    End If
    ' Views are told to re-read vmFilteredLK. A default is chosen only when something was loaded,
    ' so a failed load leaves an empty list and CurrentLKModel unchanged.
    RaisePropertyChanged("vmFilteredLK")
    If vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return srx
  End Function
#End Region

End Class
