' Keeps a lookup list of resource-group view models and computes a filtered, capped view of it for
' display. LoadLookupItemsAsync refills VMLK from the server proxy and may auto-select an entry.
' VMFilteredLK is recalculated on every read, so its change notice must be raised after each
' reload. SetSelectedAsync indexes into the filtered view, not into VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKResourceGroupViewModelCollection
  Inherits LKBaseViewModelCollection

  Private m_vmLK As ObservableCollection(Of LKResourceGroupViewModel)

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceGroupViewModel)
    Get
      ' A 36-character filter with a hyphen at index 8 has the layout of a Guid string, so it is
      ' matched as a prefix of each ID's text. This branch skips both the archive rule and the
      ' LookupTakeNo cap.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x)
                            Return (x.ID.ToString.StartsWith(LKFilter))
                          End Function)
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          ' If GetFilteredLKList returns a list, that list is used. Otherwise items match by a
          ' case-insensitive ResourceGroupDsc prefix. Archived items are dropped unless
          ' IncludeArchive is set, and at most LookupTakeNo items are returned.
          Dim result = CType(GetFilteredLKList, IEnumerable(Of LKResourceGroupViewModel))
          If result IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return result.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return result.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x)
                                  Return x.ResourceGroupDsc.ToLower.StartsWith(LKFilter.ToLower)
                                End Function).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x)
                                  Return x.ResourceGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive
                                End Function).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If
        Catch ex As Exception
          ' An exception while building the view yields Nothing instead of propagating.
          Return Nothing
        End Try
      End If
    End Get
  End Property

  Public Property VMLK As ObservableCollection(Of LKResourceGroupViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKResourceGroupViewModel))
      ' Moving the handler from the old list to the new one leaves a single subscription, on the
      ' current list.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged(NameOf(VMLK))
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)


  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Only the first item with a matching ID is refreshed. An unknown ID does nothing.
    Dim lk = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
    If lk IsNot Nothing Then lk.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim serverMethodResult As ServerLKModelListReplyContext(Of LKResourceGroupModel) = Await (New ResourceGroupProxy).ResourceGroupLookupAsync(Predicate)
    If Not serverMethodResult.Success Then
      ' A failed reply still replaces the list with an empty one, so old items disappear. The
      ' reply is returned either way.
      VMLK = New ObservableCollection(Of LKResourceGroupViewModel)
    Else
      ' Load Data
      VMLK = New ObservableCollection(Of LKResourceGroupViewModel)
      For Each LookupEnt As LKResourceGroupModel In serverMethodResult.ModelList
        VMLK.Add(New LKResourceGroupViewModel With {.LKResourceGroupModel = LookupEnt,
                                                    .ParentCollection = Me})
      Next
    End If
    If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    RaisePropertyChanged(NameOf(VMFilteredLK))
    Return serverMethodResult
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' Index -1 selects the filtered entry whose ID is Guid.Empty, or Nothing if there is none.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function

End Class
