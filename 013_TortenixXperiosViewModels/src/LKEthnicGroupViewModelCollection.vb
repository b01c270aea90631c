' Wraps a lookup list of ethnic group view models loaded through a proxy and exposes a filtered,
' size-limited view for binding. LoadLookupItemsAsync replaces VMLK with a fresh collection, which
' the VMLK setter rewires to ListChanged. It then raises change notice for VMFilteredLK, which is
' recomputed on each read from VMLK, LKFilter and the archive setting. SetSelectedAsync picks
' items from that filtered view, so it depends on the same filter state.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class LKEthnicGroupViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "LK VIEW MODEL COLLECTION"
  ''' <summary>
  ''' View Model collection for the EthnicGroup records
  ''' </summary>
  Private m_vmLK As ObservableCollection(Of LKEthnicGroupViewModel)

  Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKEthnicGroupViewModel)
    Get
      ' A 36-character filter with a dash at position 8 has the GUID shape; this branch skips both
      ' the archive filter and the LookupTakeNo limit.
      If (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") Then
        'We have an ID not a description.
        Return VMLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower))
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          Dim oFilteredList As IEnumerable(Of LKEthnicGroupViewModel) = GetFilteredLKList()
          If oFilteredList Is Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.LKEthnicGroupModel.Archive = 0).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            ' The list from GetFilteredLKList is already ordered by Position and then description;
            ' Take keeps only the first LookupTakeNo of that order.
            If XperiosViewModel.IncludeArchive Then
              Return oFilteredList.Take(XperiosViewModel.LookupTakeNo)
            End If
            Return oFilteredList.Where(Function(x) x.LKEthnicGroupModel.Archive = 0).Take(XperiosViewModel.LookupTakeNo)
          End If
        Catch ex As Exception
          ' Any exception while building the filtered view yields Nothing, so bound consumers must
          ' tolerate a null list.
          Return Nothing
        End Try
      End If
    End Get
  End Property

  ''' <summary>
  ''' View Model collection for the EthnicGroup records
  ''' </summary>
  Public Property VMLK() As ObservableCollection(Of LKEthnicGroupViewModel)
    Get
      Return m_vmLK
    End Get
    Set
      ' Detaching from the old collection before swapping stops a replaced list from still calling
      ' ListChanged.
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = Value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' The ID must belong to an item in VMLK, since FirstOrDefault yields Nothing when there is no
    ' match.
    VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
  End Sub


#End Region


  Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
    If XperiosViewModel.IncludeArchive Then
      ' Matching is a case-insensitive prefix test, so filter "as" matches "Asian" but not "Black
      ' Asian".
      Return VMLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.LKEthnicGroupModel.Position).ThenBy(Function(x) x.EthnicGroupDsc)
    Else
      Return VMLK.Where(Function(x) x.EthnicGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.LKEthnicGroupModel.Archive = 0).OrderBy(Function(x) x.LKEthnicGroupModel.Position).ThenBy(Function(x) x.EthnicGroupDsc)
    End If
  End Function

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim oReply As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await New EthnicGroupProxy().EthnicGroupLookupAsync(Predicate)
    ' A failed reply still replaces VMLK with an empty collection rather than keeping the previous
    ' items; the reply is returned so callers can check Success.
    If Not oReply.Success Then
      VMLK = New ObservableCollection(Of LKEthnicGroupViewModel)
    Else
      VMLK = New ObservableCollection(Of LKEthnicGroupViewModel)
      For Each oLK As LKEthnicGroupModel In oReply.ModelList
        VMLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = oLK, .ParentCollection = Me})
      Next
    End If
    If AutoSelect Then
      If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    End If
    ' VMFilteredLK is computed, so it needs its own notice after VMLK changes.
    RaisePropertyChanged("VMFilteredLK")
    Return oReply
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' If wraps the nullable comparison, so with no current model nothing matches and Nothing is
      ' passed on.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
    Else
      ' Index counts positions in the filtered, limited view, not in VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function
End Class
