Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Lookup list of observation section view models. VMLK holds every loaded item, and VMFilteredLK
''' is the capped, archive-aware view that the list binds to.
''' </summary>
Public Class LKVisionObservationSectionViewModelCollection
  Inherits LKBaseViewModelCollection
  'Field to store the collection
  Private m_vmLK As ObservableCollection(Of LKVisionObservationSectionViewModel)

  ''' <summary>
  ''' Returns the filtered collection of vmLK for binding to the listbox.
  ''' </summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationSectionViewModel)
    Get
      'Check if a guid has been input as the filter.  If so and it's of the correct length then find 
      'and return a filtered list containing only that model
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then

        ' A GUID-shaped filter is 36 characters with a dash at index 8. On this path only a
        ' case-insensitive match of the item ID against the filter is applied, with no archive rule and
        ' no LookupTakeNo cap.
        Return VMLK.Where(Function(x) x.ID.ToString.ToLower = LKFilter.ToLower)
      Else
        ' Where and Take run lazily, so this Try only catches errors raised while the query is
        ' built. Errors raised while the result is enumerated reach the caller.
        Try
          'Carry out the filter on the collection.
          If VMLK Is Nothing Then
            ' VMLK is Nothing until LoadLookupItemsAsync has run.
            Return Nothing
          Else
            Dim vmLKList As IEnumerable(Of LKVisionObservationSectionViewModel) = GetFilteredLKList()

            If (vmLKList IsNot Nothing) Then
              If (XperiosViewModel.IncludeArchive) Then
                ' Archived rows are kept, and LookupTakeNo caps the count in collection order.
                ' For example, a cap of 50 shows the first 50 items.
                Return vmLKList.Take(XperiosViewModel.LookupTakeNo)

              Else
                ' Archived rows are dropped before Take, so the cap counts only live rows.
                Return vmLKList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)

              End If
            Else
              If XperiosViewModel.IncludeArchive Then
                Return VMLK.Where(Function(x) x.VisionObservationSectionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
              Else
                ' On this path only the archive rule and the cap apply, and the typed text is
                ' not used.
                Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
              End If
            End If
          End If
        Catch ex As Exception
          Return Nothing
        End Try
      End If
    End Get
  End Property

  ''' <summary>
  ''' Exposes the bindable observable collection of LK's,
  ''' allowing property setters and notification events
  ''' </summary>
  Public Property VMLK As ObservableCollection(Of LKVisionObservationSectionViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKVisionObservationSectionViewModel))
      'Unsubscribe from collection changed events
      If m_vmLK IsNot Nothing Then
        ' Unhook the old collection so it stops calling ListChanged after it has been replaced.
        RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
      End If

      m_vmLK = value

      'Subscribe to collection changed events
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
      End If

      ' Let bound controls know they should refresh their views
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  ''' <summary>
  ''' Handle the CollectionChanged event so we can tell when the list is altered
  ''' </summary>
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  ''' <summary>
  ''' Issues to refresh the modified item in the collection
  ''' </summary>
  ''' <param name="ID">A Guid denoting the ID of the item to be refreshed</param>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' ID must exist in VMLK. If it does not, FirstOrDefault gives Nothing and the call below
    ' throws.
    With (From vmLKSection In VMLK Where vmLKSection.ID = ID).FirstOrDefault

      .LookupChanged("")

    End With
  End Sub

  ''' <summary>
  ''' Asynchronously fetches the server lookup items
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim _lkproxy As New VisionObservationSectionProxy
    Dim _SRLKModels As ServerLKModelListReplyContext(Of LKVisionObservationSectionModel)

    _SRLKModels = Await _lkproxy.VisionObservationSectionLookupAsync(Predicate)
    If Not _SRLKModels.Success Then
      ' A failed load leaves an empty list instead of the previous items, and the failed reply
      ' is still returned.
      VMLK = New ObservableCollection(Of LKVisionObservationSectionViewModel)()
    Else
      ' Assigning through the property rewires CollectionChanged and raises VMLK before the
      ' items are added.
      VMLK = New ObservableCollection(Of LKVisionObservationSectionViewModel)()
      For Each VisionObservationSectionModel In _SRLKModels.ModelList
        VMLK.Add(New LKVisionObservationSectionViewModel() With {.LKVisionObservationSectionModel = VisionObservationSectionModel, .ParentCollection = Me})
      Next
    End If
    ' Selection is attempted only when at least one item loaded. The value -1 selects the item
    ' whose ID equals ObjectId.
    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    End If
    ' VMFilteredLK is computed and has no setter, so bound views must be told to requery it
    ' here.
    RaisePropertyChanged("VMFilteredLK")
    Return _SRLKModels
  End Function

  ''' <summary>
  ''' Asynchronously sets the selected item for the collection  
  ''' </summary>
  ''' <param name="Index">Param allowing one to set the selected value via index, or -1 for the current object</param>
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' The search runs over the filtered view, so an item hidden by the archive rule, the text
      ' or the cap yields Nothing.
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = ObjectId).FirstOrDefault)
    Else
      ' Index is a position in the filtered view, not in VMLK.
      Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
    End If
  End Function

  ''' <summary>
  ''' The observation section that SetSelectedAsync(-1) selects when the list loads. Guid.Empty
  ''' (none) until set.
  ''' </summary>
  Public Property ObjectId As Guid

End Class
