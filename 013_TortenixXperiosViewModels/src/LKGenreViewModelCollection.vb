Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKGenreViewModelCollection
  Inherits LKBaseViewModelCollection

  'CLASS FOR MANAGING THE COLLECTION OF LK ITEMS, INCLUDING FILTERING AND FINDING ETC.

#Region "Properties"

  ''' <summary>
  ''' The old list is unhooked before the new one is stored, so a replaced collection no longer
  ''' calls ListChanged.
  ''' </summary>
  Public Property VMLK As ObservableCollection(Of LKGenreViewModel)
    Set(value As ObservableCollection(Of LKGenreViewModel))
      If m_vmLK Is Nothing = False Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK Is Nothing = False Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("VMLK")
    End Set
    Get
      Return m_vmLK
    End Get
  End Property
  Private m_vmLK As ObservableCollection(Of LKGenreViewModel)

  ''' <summary>
  ''' Returns at most LookupTakeNo items, or Nothing if VMLK is Nothing or any step throws. A
  ''' GUID-shaped filter skips the archive filter, the take limit and the sort.
  ''' </summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGenreViewModel)
    Get

      'If the filter has the shape of a GUID (36 chars with a dash in the 9th position), then just return the item with the corresponding ID
      If LKFilter.Length = 36 AndAlso
         LKFilter.Substring(8, 1) = "-" Then Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))

      'Normal Filtered List
      Try
        If VMLK Is Nothing Then
          Return Nothing
        Else
          ' This list is already filtered and sorted by Position then DisplayName, so Take keeps
          ' the first LookupTakeNo in that order.
          Dim filtered = CType(GetFilteredLKList(), IEnumerable(Of LKGenreViewModel))
          If Not filtered Is Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return filtered.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return filtered.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            ' Reached only when GetFilteredLKList returns Nothing. Items stay in VMLK order,
            ' unsorted.
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

#End Region

#Region "Event Handlers"

  Private Sub ListChanged(sender As Object,
                          e As EventArgs)

    'LK List Collection has changed, possibility that the underlying type of the collection has also changed

  End Sub

#End Region


#Region "Methods"

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

    'Refresh the specified ListItem in the underlying collection
    Dim lki = VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault
    If lki IsNot Nothing Then lki.LookupChanged("")
  End Sub

  ''' <summary>
  ''' Case-insensitive prefix match on GenreDsc. For example, "ja" matches "Jazz" but not
  ''' "Afro-jazz", and an empty filter matches every item.
  ''' </summary>
  Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

    If XperiosViewModel.IncludeArchive Then
      Return VMLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower)).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.DisplayName)
    Else
      Return VMLK.Where(Function(x) x.GenreDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).OrderBy(Function(x) x.Position).ThenBy(Function(x) x.DisplayName)
    End If
  End Function

  ''' <summary>
  ''' A failed reply still replaces VMLK with an empty list, so earlier items are cleared. The
  ''' reply is returned so the caller can see the error.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

    Dim reply = Await New DataProxy.GenreProxy().GenreLookupAsync(Predicate)
    If reply.Success = False Then
      VMLK = New ObservableCollection(Of LKGenreViewModel)
    Else
      VMLK = New ObservableCollection(Of LKGenreViewModel)
      For Each lki In reply.ModelList
        ' ParentCollection links each item back to this collection.
        Me.VMLK.Add(New LKGenreViewModel With {.LKGenreModel = lki, .ParentCollection = Me})
      Next
    End If

    'Reset the current CurrentLKViewModel, if first entry selected
    If AutoSelect = True AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

    'Although this is implemented via an observable Collection (ie we don't need to do this for the lookup list to be reflected) force a property
    'changed event for VMFilteredLK to pick up the change, such as the case where an item has been added and the list is (a) and ordered set.
    RaisePropertyChanged("VMFilteredLK")

    Return reply
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

    If Index = -1 Then
      ' Selects the first filtered item, or Nothing when the filtered list is empty.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function

#End Region

End Class
