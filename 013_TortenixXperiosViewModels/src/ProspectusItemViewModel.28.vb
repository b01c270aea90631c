' Sends a prospectus item's pending change to the data proxy. A new or edited item is copied into
' a fresh ProspectusItemModel and sent as an update, while a deleted item is sent as a delete
' keyed by its ProspectusItem value. The kind of change is read from ItemModel's flags, and an
' item with neither flag set sends nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The add/modify flag is checked before the delete flag, so an item carrying both flags is
    ''' sent as an update, not a delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ProspectusItemProxy As ProspectusItemProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' Snapshot of the view model's current property values. Frequency is passed as its
            ' .Value, while every other property is copied as it stands.
            Dim newProspItem As New ProspectusItemModel With {
                .ProspectusItem = ProspectusItem,
                .Prospectus = Prospectus,
                .VenueID = VenueID,
                .ServiceType = ServiceType,
                .HireAvailable = HireAvailable,
                .AdditionalInformationForm = AdditionalInformationForm,
                .HireInformationForm = HireInformationForm,
                .RequestCurrentLevel = RequestCurrentLevel,
                .AgeFrom = AgeFrom,
                .AgeTo = AgeTo,
                .FromSchoolYear = FromSchoolYear,
                .ToSchoolYear = ToSchoolYear,
                .TeacherID = TeacherID,
                .Activity = Activity,
                .ResourceGroup = ResourceGroup,
                .ActivityRate1 = ActivityRate1,
                .ActivityRate2 = ActivityRate2,
                .ActivityRate3 = ActivityRate3,
                .ActivityRate4 = ActivityRate4,
                .VATCode = VATCode,
                .Frequency = Frequency.Value,
                .MinimumFrequencyUnit = MinimumFrequencyUnit,
                .MaximumFrequencyUnit = MaximumFrequencyUnit,
                .ActivityPlan = ActivityPlan,
                .TeacherApprovalRequired = TeacherApprovalRequired,
                .LinkedToTerms = LinkedToTerms,
                .Term1Sessions = Term1Sessions,
                .Term2Sessions = Term2Sessions,
                .Term3Sessions = Term3Sessions,
                .Term4Sessions = Term4Sessions,
                .Term5Sessions = Term5Sessions,
                .Term6Sessions = Term6Sessions,
                .MoreInfoURL = MoreInfoURL,
                .PurchaseNotes = PurchaseNotes,
                .RequiresQuantity = RequiresQuantity,
                .Archive = Archive
            }

            ' Both proxy calls pass True as their first argument and are awaited, so this task
            ' completes only once the proxy call has finished.
            Await ProspectusItemProxy.UpdateProspectusItemToSyncAsync(True, newProspItem)
        ElseIf ItemModel.WasDeleted Then
            ' Only the ProspectusItem key is sent for a deletion, and no model is built.
            Await ProspectusItemProxy.DeleteProspectusItemToSyncAsync(True, ProspectusItem)
        End If
    End Function

End Class
