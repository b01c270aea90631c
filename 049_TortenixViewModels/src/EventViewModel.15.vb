' Sends an event's changes from this view model to the server through the supplied EventProxy, and
' can keep a lookup list in step. Both overloads branch on ItemModel's state. An added or modified
' item is copied field by field into a syncEventModel and sent with UpdateEventToSyncAsync. A
' deleted item is sent by EventID with DeleteEventToSyncAsync, and an unchanged item causes no
' call. The first overload also adds, replaces or removes the entry in the vmLK list of the given
' LKEventViewModelCollection whose ID equals EventID, while the second only notifies the server.
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Xperios.Models.EventModel)

    ''' <summary>
    ''' When LKEventViewModelCollection is Nothing this does the same as the one-argument overload.
    ''' Otherwise the list is refreshed only after the server update call has been awaited.
    ''' </summary>
    Public Async Function UpdateLKData(EventProxy As Tortenix.DataProxy.EventProxy, LKEventViewModelCollection As LKEventViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' Notify server (centre model is LK so set first param to true)
            Dim EventModelSaveCopy As Tortenix.Models.syncEventModel
            ' This field list is repeated in the overload below. A field added to syncEventModel
            ' must be set in both places, or one path will send it without that value. Every value
            ' is read from this view model's own properties, not from ItemModel.
            EventModelSaveCopy = New Models.syncEventModel With {
                        .EventID = Me.EventID,
                        .EventDsc = Me.EventDsc,
                        .CentreID = Me.CentreID,
                        .VenueDsc = Me.VenueDsc,
                        .VenueRoom = Me.VenueRoom,
                        .StartDate = Me.StartDate,
                        .EndDate = Me.EndDate,
                        .Frequency = Me.Frequency,
                        .FullDsc = Me.FullDsc,
                        .Audience = Me.Audience,
                        .ActivitySection = Me.ActivitySection,
                        .ActivityLevel = Me.ActivityLevel,
                        .EventCode = Me.EventCode,
                        .MinimumRequirements = Me.MinimumRequirements,
                        .Instructions = Me.Instructions,
                        .AgeFrom = Me.AgeFrom,
                        .AgeTo = Me.AgeTo,
                        .ServiceType = Me.ServiceType,
                        .Cost = Me.Cost,
                        .Deposit = Me.Deposit,
                        .LeadDelegateCost = Me.LeadDelegateCost,
                        .AdditionalInformationForm = Me.AdditionalInformationForm,
                        .Capacity = Me.Capacity,
                        .Threshold = Me.Threshold,
                        .OverCapacityOption = Me.OverCapacityOption.Value,
                        .LedgerCode = Me.LedgerCode,
                        .EventStatus = Me.EventStatus,
                        .ActivityCancelReason = Me.ActivityCancelReason,
                        .CreatedBy = Me.CreatedBy,
                        .ApprovedBy = Me.ApprovedBy,
                        .VATCode = Me.VATCode,
                        .ApplicantsRequireApproval = Me.ApplicantsRequireApproval,
                        .EvidenceRequired = Me.EvidenceRequired,
                        .EvidenceDsc = Me.EvidenceDsc,
                        .PrimaryTeacherID = Me.PrimaryTeacherID,
                        .OpenDate = Me.OpenDate,
                        .CloseDate = Me.CloseDate,
                        .OfferInstallments = Me.OfferInstallments,
                        .PaymentDueBy = Me.PaymentDueBy,
                        .RequestExperience = Me.RequestExperience,
                        .RequestReason = Me.RequestReason,
                        .ImageExists = Me.ImageExists,
                        .Archive = Me.Archive
                    }
            ' Because this is awaited before the lookup, an exception here ends the method, and
            ' the list refresh below never runs.
            Await EventProxy.UpdateEventToSyncAsync(True, EventModelSaveCopy, False)

            If LKEventViewModelCollection IsNot Nothing Then
                ' The False argument keeps this single-row fetch from starting a sync of its own.
                Dim LKResult = Await EventProxy.EventLookupItemAsync(Me.EventID, False) ' Must not sync here, otherwise we get waaaay too many calls
                ' A failed lookup is ignored without error. The server update has already been
                ' sent, so the list keeps its old entry, or gains no entry for a new event.
                If LKResult.Success Then
                    If LKResult.Model IsNot Nothing Then ' For Pivots etc. the model may be Nothing depending on the where clause
                        Dim LKModel As Models.LKEventModel = LKResult.Model ' We are ok to do this as this object is discarded when the sync context is used to update the database

                        Dim vmLK As LKEventViewModel
                        ' WasAdded splits the two cases covered by WasAddedOrModified. A new event
                        ' gets a fresh LKEventViewModel appended. An existing event keeps its
                        ' current view model instance, and only its LKEventModel is replaced.
                        If ItemModel.WasAdded Then
                            If LKEventViewModelCollection.vmLK IsNot Nothing Then
                                LKEventViewModelCollection.vmLK.Add(New LKEventViewModel With {.LKEventModel = LKModel})
                            End If
                        Else
                            ' Entries are matched on ID equal to EventID. FirstOrDefault yields
                            ' Nothing when no entry matches, and then the list is left unchanged.
                            vmLK = LKEventViewModelCollection.vmLK.Where(Function(x) x.ID = Me.EventID).FirstOrDefault
                            If vmLK IsNot Nothing Then
                                vmLK.LKEventModel = LKModel
                            End If
                        End If
                    End If
                End If

            End If

        ElseIf ItemModel.WasDeleted Then
            ' Remove from LK collection first
            Dim RemovedVMZone As ViewModels.LKEventViewModel = Nothing
            ' The local entry is removed before the server delete is awaited. The list therefore
            ' changes even if the delete call later throws.
            Dim dbLK As Models.LKEventModel
            If LKEventViewModelCollection IsNot Nothing Then
                ' Only the first entry with a matching ID is removed. A duplicate with the same ID
                ' would remain in the list.
                RemovedVMZone = LKEventViewModelCollection.vmLK.Where(Function(x) x.ID = Me.EventID).FirstOrDefault
                If RemovedVMZone IsNot Nothing Then
                    dbLK = RemovedVMZone.LKEventModel
                    LKEventViewModelCollection.vmLK.Remove(RemovedVMZone)
                End If
            End If

            ' Now notify server
            ' Alternatively the Delete version could be overloaded with the zoneId parameter if required.
            Await EventProxy.DeleteEventToSyncAsync(True, Me.EventID, False)

        End If
    End Function

    ''' <summary>
    ''' Server-only variant for callers that hold no lookup list. It sends the same payload and the
    ''' same delete call, but makes no lookup request.
    ''' </summary>
    Public Async Function UpdateLKData(EventProxy As Tortenix.DataProxy.EventProxy) As Task
        ' An item that is neither added, modified nor deleted falls through both branches, and the
        ' method completes without contacting the proxy.
        If ItemModel.WasAddedOrModified Then
            ' Notify server (centre model is LK so set first param to true)
            Dim EventModelSaveCopy As Tortenix.Models.syncEventModel
            EventModelSaveCopy = New Models.syncEventModel With {
                        .EventID = Me.EventID,
                        .EventDsc = Me.EventDsc,
                        .CentreID = Me.CentreID,
                        .VenueDsc = Me.VenueDsc,
                        .VenueRoom = Me.VenueRoom,
                        .StartDate = Me.StartDate,
                        .EndDate = Me.EndDate,
                        .Frequency = Me.Frequency,
                        .FullDsc = Me.FullDsc,
                        .Audience = Me.Audience,
                        .ActivitySection = Me.ActivitySection,
                        .ActivityLevel = Me.ActivityLevel,
                        .EventCode = Me.EventCode,
                        .MinimumRequirements = Me.MinimumRequirements,
                        .Instructions = Me.Instructions,
                        .AgeFrom = Me.AgeFrom,
                        .AgeTo = Me.AgeTo,
                        .ServiceType = Me.ServiceType,
                        .Cost = Me.Cost,
                        .Deposit = Me.Deposit,
                        .LeadDelegateCost = Me.LeadDelegateCost,
                        .AdditionalInformationForm = Me.AdditionalInformationForm,
                        .Capacity = Me.Capacity,
                        .Threshold = Me.Threshold,
                        .OverCapacityOption = Me.OverCapacityOption.Value,
                        .LedgerCode = Me.LedgerCode,
                        .EventStatus = Me.EventStatus,
                        .ActivityCancelReason = Me.ActivityCancelReason,
                        .CreatedBy = Me.CreatedBy,
                        .ApprovedBy = Me.ApprovedBy,
                        .VATCode = Me.VATCode,
                        .ApplicantsRequireApproval = Me.ApplicantsRequireApproval,
                        .EvidenceRequired = Me.EvidenceRequired,
                        .EvidenceDsc = Me.EvidenceDsc,
                        .PrimaryTeacherID = Me.PrimaryTeacherID,
                        .OpenDate = Me.OpenDate,
                        .CloseDate = Me.CloseDate,
                        .OfferInstallments = Me.OfferInstallments,
                        .PaymentDueBy = Me.PaymentDueBy,
                        .RequestExperience = Me.RequestExperience,
                        .RequestReason = Me.RequestReason,
                        .ImageExists = Me.ImageExists,
                        .Archive = Me.Archive
                    }
            ' No lookup or list refresh follows this call, so any list the caller holds for this
            ' event keeps its previous data.
            Await EventProxy.UpdateEventToSyncAsync(True, EventModelSaveCopy, False)

        ElseIf ItemModel.WasDeleted Then
            ' Now notify server
            ' Alternatively the Delete version could be overloaded with the zoneId parameter if required.
            Await EventProxy.DeleteEventToSyncAsync(True, Me.EventID, False)

        End If
    End Function
End Class
