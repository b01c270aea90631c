' Sends this consultation event's local changes through the given proxy. An added or modified item
' is copied into a new model and sent as an update. A deleted item is sent as a delete keyed by
' its ConsultationEvent value. An unchanged item makes no proxy call.
Imports Azure.Storage.Blobs
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventViewModel


    Public Async Function UpdateLKDataAsync(ConsultationEventProxy As ConsultationEventProxy) As Task


        If Me.ItemModel.WasAddedOrModified() Then


            ' The update carries the view model's property values as they stand when this method
            ' runs.
            Dim NewConsultationEventModel As New Models.ConsultationEventModel With {
                .ConsultationEvent = ConsultationEvent,
                .ConsultationEventDsc = ConsultationEventDsc,
                .Virtual = Virtual,
                .FromDate = FromDate,
                .ToDate = ToDate,
                .AcademicYear = AcademicYear,
                .ContactFrom = ContactFrom,
                .ContactTo = ContactTo,
                .TimeSlotDuration = TimeSlotDuration,
                .GapDuration = GapDuration,
                .ConsultationOpen = ConsultationOpen
            }

            NewConsultationEventModel.FilterType = FilterType
            NewConsultationEventModel.AutomaticTermination = AutomaticTermination
            NewConsultationEventModel.NotificationFrequency = NotificationFrequency
            NewConsultationEventModel.ServiceType = ServiceType
            NewConsultationEventModel.Archive = Archive

            Await ConsultationEventProxy.UpdateConsultationEventToSyncAsync(True, NewConsultationEventModel)
        Else

            ' A delete is sent only when the added-or-modified check is false, so an item
            ' reporting both states is updated instead.
            If Me.ItemModel.WasDeleted Then
                Await ConsultationEventProxy.DeleteConsultationEventToSyncAsync(True, ConsultationEvent)
            End If

        End If

    End Function

End Class
