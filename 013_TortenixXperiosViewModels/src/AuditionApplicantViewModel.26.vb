' Loads an audition applicant's record and the child lists attached to it. IncludeDependantsMask
' chooses the lists: the value 1 selects applicant items and the value 2 selects time slots.
' LoadLinkedTablesAsync fetches each chosen list through its collection and stores it on
' ItemModel. AfterGetItemAsync then passes those stored lists back to the same collections.
' Evidence is loaded on its own through LoadAuditionEvidenceAsync. Any failed fetch shows an error
' message and returns the failing reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "Methods"
    Public Async Function LoadAuditionEvidenceAsync() As Task(Of ServerReplyContext)
        ' The collection is created only on the first call. Any later call returns a new empty
        ' reply without fetching again, whatever the first fetch returned.
        If AuditionEvidenceViewModelCollection Is Nothing Then
            ' The collection is assigned before the await, so a second call made while this fetch
            ' is still running sees it and returns the empty reply.
            AuditionEvidenceViewModelCollection = New AuditionEvidenceViewModelCollection(ParentUpdateableViewModel, Me, False)
            Dim evidenceReply As ServerModelListReplyContext(Of AuditionEvidenceModel) = Await AuditionEvidenceViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant)
            If evidenceReply.Success Then
                RaisePropertyChanged("AuditionEvidenceViewModelCollection")
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadAuditionEvidence", "LoadAsync Audition Evidence"), evidenceReply.ErrorContext, Nothing)
            End If
            Return evidenceReply
        End If
        Return New ServerReplyContext()
    End Function

    Public Async Function LoadItemIfRequiredAsync() As Task(Of ServerReplyContext)
        ' A model that is already loaded is kept, and the caller gets an empty reply instead of a
        ' second fetch.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function



    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' For example, a mask of 3 loads both lists, 2 loads only time slots, and 0 loads neither.
        If (IncludeDependantsMask And 1) <> 0 Then
            ' Lookups and data-load setup run before the fetch, in this order.
            Await AuditionApplicantItemViewModelCollection.LoadLookupsAsync()
            Await AuditionApplicantItemViewModelCollection.InitialiseDataloadAsync()
            Using itemsReply As ServerModelListReplyContext(Of AuditionApplicantItemModel) = Await AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant)
                If Not itemsReply.Success Then
                    DisplayErrorMessage("Get child AuditionApplicantItem records", itemsReply.ErrorContext, Nothing)
                    ' Returning here also skips the time-slot load.
                    Return itemsReply.ToServerReplyContext()
                End If
                ' This replaces any list already on ItemModel, so ItemModel must not be Nothing
                ' here.
                ItemModel.AuditionApplicantItemModels = itemsReply.ModelList
            End Using
        End If
        If (IncludeDependantsMask And 2) <> 0 Then
            Await AuditionApplicantTimeSlotViewModelCollection.LoadLookupsAsync()
            Await AuditionApplicantTimeSlotViewModelCollection.InitialiseDataloadAsync()
            Using timeSlotsReply As ServerModelListReplyContext(Of AuditionApplicantTimeSlotModel) = Await AuditionApplicantTimeSlotViewModelCollection.GetItemsByAuditionApplicantAsync(AuditionApplicant)
                If Not timeSlotsReply.Success Then
                    DisplayErrorMessage("Get child AuditionApplicantTimeSlot records", timeSlotsReply.ErrorContext, Nothing)
                    ' If this fails, an item list stored above stays on ItemModel.
                    Return timeSlotsReply.ToServerReplyContext()
                End If
                ItemModel.AuditionApplicantTimeSlotModels = timeSlotsReply.ModelList
            End Using
        End If
        ' This empty reply is also returned when the mask selects no list.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        ' Relies on LoadLinkedTablesAsync having filled these lists first.
        If (IncludeDependantsMask And 1) <> 0 Then
            ' Each collection gets back the list that was stored on ItemModel for it.
            Await AuditionApplicantItemViewModelCollection.LoadDependantListAsync(ItemModel.AuditionApplicantItemModels)
        End If
        If (IncludeDependantsMask And 2) <> 0 Then
            Await AuditionApplicantTimeSlotViewModelCollection.LoadDependantListAsync(ItemModel.AuditionApplicantTimeSlotModels)
        End If
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
#End Region

End Class
