' Holds the study-item lookup list and loads it from StudyItemProxy. VMFilteredLK narrows the list
' for the lookup UI, and the selection methods pick the current item. LoadLookupItemsAsync
' replaces VMLK with a fresh collection whose items point back here through ParentCollection. It
' may auto-select, then raises a notice for VMFilteredLK. VMFilteredLK is recomputed on every read
' and capped at XperiosViewModel.LookupTakeNo items.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKStudyItemViewModelCollection
  Inherits LKBaseViewModelCollection


#Region "Private properties"
  ''' <summary>
  ''' Backing store for VMLK; its setter moves the CollectionChanged subscription whenever this
  ''' reference changes.
  ''' </summary>
  Dim m_vmLK As ObservableCollection(Of LKStudyItemViewModel)
#End Region

#Region "LK Methods"

  ''' <summary>
  ''' Target of the CollectionChanged subscription that the VMLK setter adds and removes.
  ''' </summary>
  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    ' Locates the item by ID in the full list, not the filtered one, and tells it its lookup data
    ' changed.
    Dim lkitem = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
    lkitem.LookupChanged("")
  End Sub

#End Region

#Region "Public Properties"

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKStudyItemViewModel)
    Get
      'If <enter> pressed in the list, be sure to filter only on the ID
      If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) x.ID.ToString.ToLower = Me.LKFilter.ToLower)
      End If

      Try
        If (VMLK Is Nothing) Then Return Nothing
        ' A non-null list from the base GetFilteredLKList takes priority over the description
        ' prefix match below.
        Dim LookupList As IEnumerable(Of LKStudyItemViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKStudyItemViewModel))
        If (LookupList IsNot Nothing) Then
          If (XperiosViewModel.IncludeArchive) Then
            Return LookupList.Take(XperiosViewModel.LookupTakeNo)
          Else
            'Return only the first LookupTake number
            Return LookupList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
          End If
        End If

        If (XperiosViewModel.IncludeArchive) Then
          ' Fallback matching is a case-insensitive prefix test on the description, so the filter
          ' "ma" keeps "Mathematics" but not "Grammar".
          Return VMLK.Where(Function(x) x.StudyItemDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
        Else
          Return VMLK.Where(Function(x) x.StudyItemDsc.ToLower.StartsWith(Me.LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
        End If

      Catch ex As Exception

        ' Any exception while filtering makes the property return Nothing.
        Return Nothing
      End Try

    End Get
  End Property


  Public Property VMLK As ObservableCollection(Of LKStudyItemViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKStudyItemViewModel))
      ' The old collection is unhooked before the swap so it no longer calls ListChanged after
      ' being replaced.
      If (m_vmLK IsNot Nothing) Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      m_vmLK = value
      If (m_vmLK IsNot Nothing) Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If

      RaisePropertyChanged("VMLK")
    End Set
  End Property


#End Region

#Region "LK Dal"
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

    Dim lkdata = Await New StudyItemProxy().StudyItemLookupAsync(Predicate)
    If Not lkdata.Success Then
      ' A failed load still replaces the list with an empty collection, dropping the previously
      ' loaded items.
      Me.VMLK = New ObservableCollection(Of LKStudyItemViewModel)
    Else
      Me.VMLK = New ObservableCollection(Of LKStudyItemViewModel)
      For Each row In lkdata.ModelList
        VMLK.Add(New LKStudyItemViewModel() With {.LKStudyItemModel = row, .ParentCollection = Me})
      Next
    End If

    If AutoSelect AndAlso VMLK.Count > 0 Then
      ' Index -1 selects the first visible, non-archived item rather than a position.
      Await SetSelectedAsync(-1)
    End If

    RaisePropertyChanged("VMFilteredLK")
    ' The proxy reply is returned unchanged, so callers see failure details even though VMLK was
    ' reset.
    Return lkdata
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

    If Index <> -1 Then
      ' Index counts positions in the filtered, capped sequence from VMFilteredLK, not in VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    Else
      ' FirstOrDefault passes Nothing when no item is both shown and unarchived.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault)
    End If

    Return

  End Function
#End Region

End Class
