' Fetches and refreshes an audition applicant's child item and time-slot collections, choosing
' them by bits of IncludeDependantsMask, and saves the applicant through a proxy between before
' and after user-code hooks. LoadChildCollectionsAsync stores the fetched child model lists on
' ItemModel. LoadChildCollectionListsAsync then passes those stored lists into the child
' view-model collections, so it should run after the fetch. LoadLookupsAsync sets LookupsLoaded
' once the lookup lists have been awaited.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Partial Public Class AuditionApplicantViewModel


#Region "Public Methods"
   Public Async Function LoadChildCollectionsAsync() As Task(Of ServerReplyContext)
      ' Bit 1 of the mask selects applicant items and bit 2 selects time slots. For example, a
      ' mask of 3 loads both, 2 loads only time slots, and 0 loads neither. Lookups and data-load
      ' initialisation run before each fetch.
      If (Me.IncludeDependantsMask And 1) <> 0 Then
         Await Me.AuditionApplicantItemViewModelCollection.LoadLookupsAsync()

         Await Me.AuditionApplicantItemViewModelCollection.InitialiseDataloadAsync()
         Using listReply As ServerModelListReplyContext(Of Models.AuditionApplicantItemModel) = Await Me.AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicantAsync(Me.AuditionApplicant, False)
            If listReply.Success Then
               Me.ItemModel.AuditionApplicantItemModels = listReply.ModelList
            Else
               ' On failure the error is shown and the reply returned at once. The time slots are
               ' then never fetched, and ItemModel keeps its earlier item list.
               DisplayErrorMessage("Get child AuditionApplicantItem records", listReply.ErrorContext, True, Nothing)
               Return listReply.ToServerReplyContext()
            End If
         End Using
      End If

      If (Me.IncludeDependantsMask And 2) <> 0 Then
         Await Me.AuditionApplicantTimeSlotViewModelCollection.LoadLookupsAsync()

         Await Me.AuditionApplicantTimeSlotViewModelCollection.InitialiseDataloadAsync()
         Using listReply As ServerModelListReplyContext(Of Models.AuditionApplicantTimeSlotModel) = Await Me.AuditionApplicantTimeSlotViewModelCollection.GetItemsByAuditionApplicantAsync(Me.AuditionApplicant, False)
            If listReply.Success Then
               Me.ItemModel.AuditionApplicantTimeSlotModels = listReply.ModelList
            Else
               ' A failure here leaves any item list already stored by the first block in place.
               DisplayErrorMessage("Get child AuditionApplicantTimeSlot records", listReply.ErrorContext, True, Nothing)
               Return listReply.ToServerReplyContext()
            End If
         End Using
      End If

      Return Await Task.FromResult(New ServerReplyContext)
   End Function

   Public Async Function LoadChildCollectionListsAsync() As Task(Of ServerReplyContext)
      If (Me.IncludeDependantsMask And 1) <> 0 Then
         ' These lists are the ones stored by LoadChildCollectionsAsync. RetainCurrent is passed
         ' so the refresh keeps the collection's current record.
         Await Me.AuditionApplicantItemViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionApplicantItemModels)
         Me.AuditionApplicantItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
      End If
      If (Me.IncludeDependantsMask And 2) <> 0 Then
         Await Me.AuditionApplicantTimeSlotViewModelCollection.LoadDependantListAsync(Me.ItemModel.AuditionApplicantTimeSlotModels)
         Me.AuditionApplicantTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrent)
      End If

      Return Await Task.FromResult(New ServerReplyContext)
   End Function


#End Region

#Region "UserCode Methods"

#End Region

#Region "Before and After Methods"
   Protected Async Function UpdateItemAsync() As Task(Of ServerReplyContext)
      Dim reply As ServerReplyContext

      ' Each stage runs only when the previous reply succeeded, and the first failing reply is
      ' returned. On any failure Modified keeps its value and UpdateLKDataAsync is skipped.
      reply = Await Me.BeforeUpdateUserCodeAsync()

      If reply.Success Then
         Dim proxy As New AuditionApplicantProxy(Me.UseMaster, False)
         reply = Await proxy.UpdateAuditionApplicantModelAsync(Me.ItemModel)

         If reply.Success Then
            reply = Await Me.AfterUpdateUserCodeAsync()
         End If

         If reply.Success Then
            Me.Modified = False

            ' The proxy that performed the update is reused to refresh lookup data.
            Await Me.UpdateLKDataAsync(proxy)
         End If
      End If

      Return reply
   End Function

   Protected Async Function BeforeLoadActivityAsync() As Task(Of ServerReplyContext)
      If Me.LoadLookupsAsync().Result Then
      End If
      Return New ServerReplyContext
   End Function

   Protected Async Function InitExecutorAsync() As Task(Of Boolean)
   End Function

#End Region

   Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
      Await Me.LoadLookupListsAsync()

      ' LookupsLoaded is set only after the lookup lists have been awaited. True is returned in
      ' every case.
      Me.LookupsLoaded = True

      Return True
   End Function

#Region "Advanced Methods"

   Private Async Function LoadLookupListsAsync() As Task(Of Boolean)
   End Function

   Private Async Function LoadInvoiceTransLookupAsync() As Task
      ' Each of these private helpers delegates to a single load or ensure call for one lookup.
      Await Me.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
   End Function

   Private Async Function LoadPupilLookupAsync() As Task
      Await Me.EnsurePupilID_PupilLKLoadedAsync()
   End Function

   Private Async Function LoadAuditionApplicantItemsLookupAsync() As Task
      Await Me.LoadLKAuditionApplicantItemsAsync()
   End Function

#End Region

End Class
