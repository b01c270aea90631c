' Sends a locally changed event to the sync layer through the given proxy. When the item model
' reports an add or change, the event's current values are copied into a new EventModel and passed
' to the update call. When it reports a deletion, only the event ID is passed to the delete call.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class EventViewModel

    Public Async Function UpdateLKDataAsync(EventProxy As EventProxy) As Task
        ' The added-or-modified check comes first, so an item carrying both flags is updated
        ' rather than deleted. An item with neither flag makes no proxy call, and the task
        ' completes at once.
        If ItemModel.WasAddedOrModified Then

            ' A new model is built on each call, so the proxy receives an object holding the
            ' property values as they stand now.
            Dim EventModel As New EventModel With {.EventID = EventID, .EventDsc = EventDsc, .CentreID = CentreID, .VenueDsc = VenueDsc, .VenueRoom = VenueRoom, .StartDate = StartDate, .EndDate = EndDate, .AcademicYear = AcademicYear, .Frequency = Frequency, .FullDsc = FullDsc, .Audience = Audience, .ActivitySection = ActivitySection, .ActivityLevel = ActivityLevel, .EventCode = EventCode, .MinimumRequirements = MinimumRequirements, .Instructions = Instructions, .AgeFrom = AgeFrom, .AgeTo = AgeTo, .ServiceType = ServiceType, .Cost = Cost, .Deposit = Deposit, .LeadDelegateCost = LeadDelegateCost, .AdditionalInformationForm = AdditionalInformationForm, .Capacity = Capacity, .Threshold = Threshold}

            EventModel.OverCapacityOption = OverCapacityOption.Value
            EventModel.LedgerCode = LedgerCode
            EventModel.EventStatus = EventStatus
            EventModel.ActivityCancelReason = ActivityCancelReason
            EventModel.CreatedBy = CreatedBy
            EventModel.ApprovedBy = ApprovedBy
            EventModel.VATCode = VATCode
            EventModel.ApplicantsRequireApproval = ApplicantsRequireApproval
            EventModel.EvidenceRequired = EvidenceRequired.Value
            EventModel.EvidenceDsc = EvidenceDsc
            EventModel.PrimaryTeacherID = PrimaryTeacherID
            EventModel.OpenDate = OpenDate
            EventModel.CloseDate = CloseDate
            EventModel.OfferInstallments = OfferInstallments
            EventModel.PaymentDueBy = PaymentDueBy
            EventModel.RequestExperience = RequestExperience
            EventModel.RequestReason = RequestReason
            EventModel.ImageExists = ImageExists
            EventModel.ReportDiscipline = ReportDiscipline
            EventModel.ExperienceQuestion = ExperienceQuestion
            EventModel.ReasonQuestion = ReasonQuestion
            EventModel.Tags = Tags
            EventModel.Archive = Archive
            ' The update is awaited, so the caller resumes only after the proxy's task finishes,
            ' and any exception from it surfaces here.
            Await EventProxy.UpdateEventToSyncAsync(True, EventModel)
        ElseIf ItemModel.WasDeleted Then
            ' Deletion needs only the key, so this branch builds no model.
            Await EventProxy.DeleteEventToSyncAsync(True, EventID)
        End If
    End Function


End Class
