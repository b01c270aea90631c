' Adds the lookup lists, a design-time sample, and server-backed loading and saving to the
' collection. When the collection is a dependency, the lookup properties read a same-named value
' from ParentViewModel; otherwise they use fields that LoadLookups fills from lookup proxies, and
' the Available variants drop archived entries. Each Get method fetches through a new
' VisionObservationCategoryResponseProxy and rebuilds the list, loading lookups only for a
' non-dependency collection so children can read them from it. UpdateListAsync sends pending
' changes in a fixed order of sync, delete, update and lookup refresh, and stops at a failed sync
' or delete.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.Generic
Imports Tortenix.DataProxy

Partial Class VisionObservationCategoryResponseViewModelCollection

#Region " Properties "

  Private m_VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
  Public Property VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
    Get
      ' In dependency mode the value comes from the parent by property name, so the parent must
      ' expose a value called VisionObservationCategoryLK. The setter still writes the local
      ' field, which this getter then ignores.
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryViewModel))("VisionObservationCategoryLK")
      Else
        Return m_VisionObservationCategoryLK
      End If
    End Get
    Set(value As List(Of LKVisionObservationCategoryViewModel))
      m_VisionObservationCategoryLK = value
    End Set
  End Property

  ''' <summary>
  ''' Example: with five lookup entries of which two have Archive set, the non-dependency path
  ''' returns a new list of three. This path needs VisionObservationCategoryLK to have been
  ''' assigned, as LoadLookups does.
  ''' </summary>
  Public ReadOnly Property AvailableVisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryViewModel))("AvailableVisionObservationCategoryLK")
      Else
        Return Me.VisionObservationCategoryLK _
                   .Where(Function(x) Not x.Archive) _
                   .ToList
      End If

    End Get
  End Property

  Private m_VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
  ''' <summary>
  ''' Same parent-or-field rule as VisionObservationCategoryLK, keyed by the name
  ''' VisionObservationSectionResponseLK.
  ''' </summary>
  Public Property VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionResponseViewModel))("VisionObservationSectionResponseLK")
      Else
        Return m_VisionObservationSectionResponseLK
      End If
    End Get
    Set(value As List(Of LKVisionObservationSectionResponseViewModel))
      m_VisionObservationSectionResponseLK = value
    End Set
  End Property

  ''' <summary>
  ''' Filters out archived section response entries the same way as
  ''' AvailableVisionObservationCategoryLK, building a fresh list on each read.
  ''' </summary>
  Public ReadOnly Property AvailableVisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionResponseViewModel))("AvailableVisionObservationSectionResponseLK")
      Else
        Return Me.VisionObservationSectionResponseLK _
                   .Where(Function(x) Not x.Archive) _
                   .ToList
      End If

    End Get
  End Property


#End Region

#Region "DesignTime Data "

  '  Design Time Support

  Public Shared ReadOnly Property VisionObservationCategoryResponseViewModelCollection_DesignMode As VisionObservationCategoryResponseViewModelCollection
    Get
      ' Each read builds a new collection holding a single design-time item, so the designer gets
      ' an independent sample with no server call.
      Dim ItemList As New VisionObservationCategoryResponseViewModelCollection

      ItemList.vmList.Add(VisionObservationCategoryResponseViewModel.VisionObservationCategoryResponseViewModel_DesignMode)

      Return ItemList

    End Get
  End Property

#End Region

#Region " ****  Dependancy Pattern Methods ****"

  ''' <summary>
  ''' Fetches one record by ID. A successful reply with a model replaces the whole list with that
  ''' single item, while a failed or empty reply leaves the list untouched and is returned as is.
  ''' </summary>
  Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of ServerReplyContext)


    Dim VisionObservationCategoryResponseProxy As New VisionObservationCategoryResponseProxy
    Dim ServerReply As ServerModelReplyContext(Of VisionObservationCategoryResponseModel) = Await VisionObservationCategoryResponseProxy.GetVisionObservationCategoryResponseAsync(ID, False)

    If ServerReply.Success Then

      If ServerReply.Model IsNot Nothing Then

        Me.vmList.Clear()

        Dim ItemViewModel As New VisionObservationCategoryResponseViewModel(Me, True)
        ItemViewModel.ItemModelBase = ServerReply.Model

        If Not Me.IsDependancyViewModel Then

          'this is so the entire lookup list is loaded (if required)
          'so it's available for a child ViewModel to reach up and load

          Me.LookupsLoaded = Await LoadLookups()

        End If

        ' Selection and notifications follow the lookup load, so for a non-dependency collection
        ' both happen with the lookup lists already assigned.
        Me.SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Fetches all records linked to one section response and lets LoadList apply the reply. Unlike
  ''' GetItem, the lookups load here after selection has already run.
  ''' </summary>
  Public Async Function GetItemsByVisionObservationSectionResponse(ByVal VisionObservationSectionResponse As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))


    Dim VisionObservationCategoryResponseProxy As New VisionObservationCategoryResponseProxy
    Dim ServerReply As ServerModelListReplyContext(Of VisionObservationCategoryResponseModel) = Await VisionObservationCategoryResponseProxy.GetVisionObservationCategoryResponseByVisionObservationSectionResponseAsync(VisionObservationSectionResponse, False)

    LoadList(ServerReply)

    If Not Me.IsDependancyViewModel Then

      'this is so the entire lookup list is loaded (if required)
      'so it's available for a child ViewModel to reach up and load
      Me.LookupsLoaded = Await LoadLookups()

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Same flow as GetItemsByVisionObservationSectionResponse, filtered by category instead.
  ''' </summary>
  Public Async Function GetItemsByVisionObservationCategory(ByVal VisionObservationCategory As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))


    Dim VisionObservationCategoryResponseProxy As New VisionObservationCategoryResponseProxy
    Dim ServerReply As ServerModelListReplyContext(Of VisionObservationCategoryResponseModel) = Await VisionObservationCategoryResponseProxy.GetVisionObservationCategoryResponseByVisionObservationCategoryAsync(VisionObservationCategory, False)

    LoadList(ServerReply)

    If Not Me.IsDependancyViewModel Then

      'this is so the entire lookup list is loaded (if required)
      'so it's available for a child ViewModel to reach up and load
      Me.LookupsLoaded = Await LoadLookups()

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Same flow, filtered by both a section response and a category.
  ''' </summary>
  Public Async Function GetItemsByVisionObservationSectionResponseVisionObservationCategory(ByVal VisionObservationSectionResponse As Guid, ByVal VisionObservationCategory As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))


    Dim VisionObservationCategoryResponseProxy As New VisionObservationCategoryResponseProxy
    Dim ServerReply As ServerModelListReplyContext(Of VisionObservationCategoryResponseModel) = Await VisionObservationCategoryResponseProxy.GetVisionObservationCategoryResponseByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse, VisionObservationCategory, False)

    LoadList(ServerReply)

    If Not Me.IsDependancyViewModel Then

      'this is so the entire lookup list is loaded (if required)
      'so it's available for a child ViewModel to reach up and load
      Me.LookupsLoaded = Await LoadLookups()

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Saves pending changes in four steps: a sync for items whose lookup view model has
  ''' ModifyProperties set, a delete for other items marked deleted, a bulk update of every pending
  ''' item, then a lookup refresh for added or modified ones. A failed sync or delete returns that
  ''' reply at once and skips the later steps.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    'assume it worked successfully unless otherwise determined
    Dim ServerReply As New ServerReplyContext()

    Dim VisionObservationCategoryResponseProxy As New VisionObservationCategoryResponseProxy

    'First Updated Any LK modified items
    Dim SyncItems As New List(Of syncVisionObservationCategoryResponseModel)
    Dim DeletedItems As New List(Of Guid)

    ' The branches are exclusive, so an item with modified lookup properties goes only to the sync
    ' list even if it is also marked deleted. Example: A modified with ModifyProperties, B
    ' deleted, and C modified without it give one sync entry (A) and one delete ID (B), while C
    ' waits for the bulk update.
    For Each VisionObservationCategoryResponseViewModel As VisionObservationCategoryResponseViewModel In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

      If VisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseViewModel IsNot Nothing AndAlso
         VisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseViewModel.ModifyProperties Then

        Dim SyncItem As New syncVisionObservationCategoryResponseModel With {
          .VisionObservationCategoryResponse = VisionObservationCategoryResponseViewModel.VisionObservationCategoryResponse,
          .VisionObservationCategory = VisionObservationCategoryResponseViewModel.VisionObservationCategory,
          .VisionObservationSectionResponse = VisionObservationCategoryResponseViewModel.VisionObservationSectionResponse,
          .NoOfQuestionsAnswered = VisionObservationCategoryResponseViewModel.NoOfQuestionsAnswered
          }

        SyncItems.Add(SyncItem)

      ElseIf VisionObservationCategoryResponseViewModel.ItemModelBase.IsDeleted Then

        DeletedItems.Add(VisionObservationCategoryResponseViewModel.VisionObservationCategoryResponse)

      End If

    Next

    If SyncItems.Count > 0 Then

      ServerReply = Await VisionObservationCategoryResponseProxy.UpdateVisionObservationCategoryResponseListToSyncAsync(True,
                                                                                          SyncItems,
                                                                                          False)

      If ServerReply.Success Then
        'Continue updating if no errors have occurred
      Else

        Return ServerReply

      End If

    End If

    'Now delete any items required prior to saving VisionObservationCategoryResponse
    If DeletedItems.Count > 0 Then

      ServerReply = Await VisionObservationCategoryResponseProxy.DeleteVisionObservationCategoryResponseListToSyncAsync(True,
                                                                                                                         DeletedItems,
                                                                                                                         False)

      If ServerReply.Success Then
        'Continue saving if no errors have occurred
      Else

        Return ServerReply

      End If

    End If

    ' This list uses the same pending filter as the loop above, so items already synced or deleted
    ' are sent again here with the rest; in the example above it holds A, B and C.
    Dim CategoryResponseList As List(Of VisionObservationCategoryResponseModel) =
      Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                  x.ItemModelBase.IsAddedOrModifiedOrDeleted) _
                 .Select(Function(x) x.ItemModel) _
                 .ToList

    'Now update the DatedCategoryResponseList
    If CategoryResponseList.Count > 0 Then

      ServerReply = Await VisionObservationCategoryResponseProxy.UpdateVisionObservationCategoryResponseListAsync(CategoryResponseList,
                                                                                                           False)

      ' After a successful update, each added or modified item fetches its lookup record by key,
      ' one awaited call per item. It replaces the model inside its lookup view model only when
      ' the reply succeeds and that view model exists.
      If ServerReply.Success Then

        'Update the inventory LK Item, that was selected previosuly but tagged for delete

        For Each ItemViewModel As VisionObservationCategoryResponseViewModel In
                        Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                              x.ItemModelBase.WasAddedOrModified)

          Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKVisionObservationCategoryResponseModel) = Await VisionObservationCategoryResponseProxy.VisionObservationCategoryResponseLookupItemAsync(ItemViewModel.VisionObservationCategoryResponse, False)

          If ServerLKModelReply.Success AndAlso ItemViewModel.LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
            ItemViewModel.LKVisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseModel = ServerLKModelReply.Model
          End If

        Next

      End If

      'Fire Update Progress Event to update the parent collection object's progress bar
      If Me.ParentRecordCardViewModel IsNot Nothing Then
        ' Raised once whenever there was anything to update, even when the update reply failed.
        ' This matches the single UpdateStages step that IncrementUpdateStages adds under the same
        ' condition.
        Me.ParentRecordCardViewModel.UpdateProgress += 1
      End If

    End If

    ' Returns the last reply obtained; if no step ran, it is the ServerReplyContext created at the
    ' start.
    Return ServerReply
  End Function

  ''' <summary>
  ''' Returns True on every path, including when a lookup request fails. Callers learn only that
  ''' loading was attempted, and failures show up as empty lookup lists.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If Me.LookupsLoaded Then
      Return True
    End If

    ' Set before any await so that a second call arriving while the proxies are still running
    ' returns at once instead of loading twice.
    Me.LookupsLoaded = True

    ' A dependency collection loads nothing, since its lookup properties read from the parent.
    If Not Me.IsDependancyViewModel Then

      'Load Lookup List
      Dim VisionObservationCategoryProxy As New VisionObservationCategoryProxy
      Dim LkServerReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupAsync("", False)

      Dim LKVisionObservationCategoryViewModelList As New List(Of LKVisionObservationCategoryViewModel)

      ' On a failed reply the property gets an empty list rather than staying unset, so
      ' AvailableVisionObservationCategoryLK can still filter it.
      If LkServerReply.Success Then

        For Each LKVisionObservationCategory As LKVisionObservationCategoryModel In LkServerReply.ModelList

          Dim i As LKVisionObservationCategoryViewModel = New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = LKVisionObservationCategory}

          LKVisionObservationCategoryViewModelList.Add(i)
        Next

        Me.VisionObservationCategoryLK = LKVisionObservationCategoryViewModelList

      Else
        Me.VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
      End If

      ' Notifies the filtered list and display name bindings after the assignment, since
      ' AvailableVisionObservationCategoryLK is computed and raises nothing on its own.
      RaisePropertyChanged("AvailableVisionObservationCategoryLK")
      RaisePropertyChanged("VisionObservationCategory_DisplayName")
      RaisePropertyChanged("VisionObservationCategory_DisplayName")


      'Load Lookup List
      Dim VisionObservationSectionResponseProxy As New VisionObservationSectionResponseProxy
      ' The section response lookup is requested only after the category lookup has finished, as a
      ' second awaited call.
      Dim LkServerReply2 As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await VisionObservationSectionResponseProxy.VisionObservationSectionResponseLookupAsync("", False)

      Dim LKVisionObservationSectionResponseViewModelList As New List(Of LKVisionObservationSectionResponseViewModel)

      ' Same fallback as above: a failed reply leaves an empty list, and the notifications below
      ' fire either way.
      If LkServerReply2.Success Then

        For Each LKVisionObservationSectionResponse As LKVisionObservationSectionResponseModel In LkServerReply2.ModelList

          Dim i As LKVisionObservationSectionResponseViewModel = New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = LKVisionObservationSectionResponse}

          LKVisionObservationSectionResponseViewModelList.Add(i)
        Next

        Me.VisionObservationSectionResponseLK = LKVisionObservationSectionResponseViewModelList

      Else
        Me.VisionObservationSectionResponseLK = New List(Of LKVisionObservationSectionResponseViewModel)
      End If

      RaisePropertyChanged("AvailableVisionObservationSectionResponseLK")
      RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")
      RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")

    End If

    Return True

  End Function

#End Region

End Class
