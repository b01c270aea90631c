' Holds the resource location lookup items and derives the filtered, size-limited list that the
' lookup shows. LoadLookupItemsAsync replaces VMLK with items fetched from ResourceLocationProxy,
' each pointed back at this collection. It can then select the current item and raises change
' notification for VMFilteredLK, which is computed on every read. SetSelectedAsync picks its item
' from that filtered view, so the filter and archive settings decide what can be selected.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKResourceLocationViewModelCollection
  Inherits LKBaseViewModelCollection

  Private m_vmLK As ObservableCollection(Of LKResourceLocationViewModel)

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceLocationViewModel)
    Get
      '*
      '* Check if Filter Value is an ID
      '*
      If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) x.ID.ToString().ToLower() = LKFilter.ToLower())
      End If

      Try
        If VMLK Is Nothing Then Return Nothing

        ' A non-Nothing list from GetFilteredLKList takes precedence over the description prefix
        ' match. Archived items are dropped from it unless IncludeArchive is set.
        Dim lFilteredList As IEnumerable(Of LKResourceLocationViewModel) = GetFilteredLKList()
        If lFilteredList IsNot Nothing Then
          If XperiosViewModel.IncludeArchive Then
            Return lFilteredList.Take(XperiosViewModel.LookupTakeNo)
          End If
          Return lFilteredList.Where(Function(x As LKResourceLocationViewModel) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
        End If

        If XperiosViewModel.IncludeArchive Then
          ' Otherwise items match by case-insensitive description prefix. For example, the filter
          ' "wa" matches "Warehouse". At most LookupTakeNo items are returned.
          Return VMLK.Where(Function(x) x.ResourceLocationDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
        End If
        Return VMLK.Where(Function(x) x.Archive = False AndAlso x.ResourceLocationDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)

      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Public Property VMLK As ObservableCollection(Of LKResourceLocationViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKResourceLocationViewModel))
      ' The handler is moved from the old collection to the new one, so a replaced collection no
      ' longer calls ListChanged.
      If Not m_vmLK Is Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      m_vmLK = value

      If Not m_vmLK Is Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

#Region "Public Function "
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Notifies only the first item with the matching ID. It does nothing when VMLK is Nothing or
    ' no item matches.
    VMLK?.Where(Function(x As LKResourceLocationViewModel) x.ID = ID).FirstOrDefault()?.LookupChanged(String.Empty)
  End Sub


#End Region


#Region "Overrides"

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim lReply = Await (New DataProxy.ResourceLocationProxy()).ResourceLocationLookupAsync(Predicate)
    With lReply
      '*
      '* Check Result
      '*
      If Not .Success Then
        ' A failed load still installs an empty collection, so bindings see no items rather than
        ' the previous ones.
        VMLK = New ObservableCollection(Of LKResourceLocationViewModel)
      Else
        VMLK = New ObservableCollection(Of LKResourceLocationViewModel)
        For Each itm In .ModelList
          VMLK.Add(New LKResourceLocationViewModel With {.LKResourceLocationModel = itm, .ParentCollection = Me})
        Next
      End If

      '*
      '* Select First item
      '*
      If AutoSelect AndAlso VMLK.Count > 0 Then
        ' Index -1 asks SetSelectedAsync to reselect the item matching CurrentLKModel.
        Await SetSelectedAsync(-1)
      End If
      ' VMFilteredLK has no setter, so this notification makes bindings re-read it against the new
      ' VMLK.
      RaisePropertyChanged("VMFilteredLK")

      Return lReply
    End With
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' The If(..., False) makes a Nothing CurrentLKModel match no item, so Nothing is passed on.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x As LKResourceLocationViewModel) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())
      Return
    End If

    ' ElementAtOrDefault yields Nothing for an out-of-range index, which is passed on as the
    ' selection.
    Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
  End Function



#End Region
End Class
