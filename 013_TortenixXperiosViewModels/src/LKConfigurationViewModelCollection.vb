' Holds the configuration lookup items and a filtered view of them for selection.
' LoadLookupItemsAsync fetches models through ConfigurationProxy, wraps each in an
' LKConfigurationViewModel linked back to this collection, replaces VMLK, may auto-select, then
' raises a change for VMFilteredLK. VMFilteredLK is recomputed on every read from VMLK, LKFilter,
' IncludeArchive and LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKConfigurationViewModelCollection
  Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' A 36-character filter with "-" at index 8 has the textual form of a Guid (8-4-4-4-12). That
  ''' case does a case-insensitive prefix match on BusinessName with no archive filter and no
  ''' LookupTakeNo limit. Otherwise GetFilteredLKList is preferred, with the prefix match as
  ''' fallback, and any exception gives Nothing.
  ''' </summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKConfigurationViewModel)
    Get
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        If VMLK Is Nothing Then Return Nothing
        Return VMLK.Where(Function(x) x.BusinessName.ToLower.StartsWith(LKFilter.ToLower()))
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          Dim MyLks As IEnumerable(Of LKConfigurationViewModel) = GetFilteredLKList()

          If MyLks IsNot Nothing Then
            If IncludeArchive Then
              Return MyLks.Take(LookupTakeNo)
            Else
              Return MyLks.Where(Function(x) x.Archive = False).Take(LookupTakeNo)
            End If
          Else
            If IncludeArchive Then
              Return VMLK.Where(Function(x) x.BusinessName.ToLower.StartsWith(LKFilter.ToLower())).Take(LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.BusinessName.ToLower.StartsWith(LKFilter.ToLower()) AndAlso Not x.Archive).Take(LookupTakeNo)
            End If
          End If
        Catch ex As Exception
          Return Nothing
        End Try
      End If

    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKConfigurationViewModel)
  ''' <summary>
  ''' Swapping the collection moves the CollectionChanged subscription from the old instance to the
  ''' new one.
  ''' </summary>
  Public Property VMLK As ObservableCollection(Of LKConfigurationViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKConfigurationViewModel))
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim LKItem = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
    LKItem.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim OrderResponse = Await New DataProxy.ConfigurationProxy().ConfigurationLookupAsync(Predicate)
    ' A failed reply still leaves VMLK as an empty collection, and the reply is returned so the
    ' caller can inspect it.
    If OrderResponse.Success = False Then
      VMLK = New ObservableCollection(Of LKConfigurationViewModel)()
    Else
      VMLK = New ObservableCollection(Of LKConfigurationViewModel)()

      For Each loopLKConfiguration As LKConfigurationModel In OrderResponse.ModelList
        VMLK.Add(New LKConfigurationViewModel() With {.LKConfigurationModel = loopLKConfiguration, .ParentCollection = Me})
      Next
    End If

    If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    RaisePropertyChanged("VMFilteredLK")
    Return OrderResponse
  End Function


  ''' <summary>
  ''' Index -1 picks the first item in the filtered view that is shown and not archived. Any other
  ''' index counts positions in the filtered view, not in VMLK.
  ''' </summary>
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function
End Class
