' Loads, saves and mirrors one audition applicant record through AuditionApplicantProxy. GetItem
' fetches the record by ID only when an update is required, turns a successful reply with no model
' into a not-found failure, and otherwise stores the model, loads linked tables and runs the after
' hook. Save runs OKToSave, the before hook, the server update and the after hook in order, each
' only if the previous step succeeded. After a full success it clears Modified and calls
' UpdateLKData, which sends either a full sync copy or a delete, depending on the model's state.
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Enums
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the early return, so a later reload uses the latest mask even
        ' when this call does nothing.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty ServerReplyContext is returned and the server is
        ' not contacted.
        If Not Me.UpdateRequired Then Return New ServerReplyContext

        ' Only standalone items load lookups; items inside a parent collection skip this step.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()

        BeforeGetItem()

        Dim AuditionApplicantProxy As New AuditionApplicantProxy

        Dim ServerReply = Await AuditionApplicantProxy.GetAuditionApplicantAsync(ID, Me.IncludeDependantsMask, False)

        If ServerReply.Success Then

            ' The server can report success yet return no model, so the reply is rewritten as a
            ' failure with a message that names the ID.
            If ServerReply.Model Is Nothing Then

                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext(String.Format("AuditionApplicant with ID {0} not found", ID), "", "")

                Return ServerReply.ToServerReplyContext()

            End If

            ItemModel = ServerReply.Model
            LoadLinkedTables()
            AfterGetItem()

            ' An empty property name asks bindings to refresh every property, and Modified is
            ' reset only after that refresh.
            RaisePropertyChanged("")
            Modified = False

        End If

        Return ServerReply.ToServerReplyContext()

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim ServerReply = OKToSave()

        If ServerReply.Success Then ServerReply = Await BeforeUpdateUserCode()

        If ServerReply.Success Then

            Dim AuditionApplicantProxy As New AuditionApplicantProxy

            ServerReply = Await AuditionApplicantProxy.UpdateAuditionApplicantAsync(ItemModel, False)

            If ServerReply.Success Then ServerReply = Await AfterUpdateUserCode()

            If ServerReply.Success Then

                Modified = False
                ' The same proxy is reused, and the sync result does not change the reply that is
                ' returned.
                Await UpdateLKData(AuditionApplicantProxy)


            End If

        End If

        Return ServerReply

    End Function

    Public Async Function UpdateLKData(AuditionApplicantProxy As DataProxy.AuditionApplicantProxy) As Task

        ' An added or modified flag is checked before the deleted flag; if neither is set, nothing
        ' is sent.
        If ItemModel.WasAddedOrModified Then

            ' Values are copied from this view model's properties rather than directly from
            ' ItemModel.
            Dim syncAuditionApplicantModel As New syncAuditionApplicantModel

            With syncAuditionApplicantModel

                .AuditionApplicant = Me.AuditionApplicant
                .Audition = Me.Audition
                .PupilID = Me.PupilID
                .Debtor = Me.Debtor
                .Booker = Me.Booker
                .InvoiceTransID = Me.InvoiceTransID
                .Status = Me.Status
                .Experience = Me.Experience
                .Reason = Me.Reason
                .ApplicationDateTime = Me.ApplicationDateTime
                .ApplicationRef = Me.ApplicationRef
                .Fee = Me.Fee
                .DiscountCodeID = Me.DiscountCodeID
                .DiscountCodeAmt = Me.DiscountCodeAmt
                .Bursary1 = Me.Bursary1
                .Bursary2 = Me.Bursary2
                .Bursary1Amt = Me.Bursary1Amt
                .Bursary2Amt = Me.Bursary2Amt
                .VATCode = Me.VATCode
                .VATRate = Me.VATRate
                .GoodsValue = Me.GoodsValue
                .VATValue = Me.VATValue
                .InterestSource = Me.InterestSource
                .AdditionalInformationForm = Me.AdditionalInformationForm
                .AdditionalInformationXML = Me.AdditionalInformationXML
                .AuditionResultXML = Me.AuditionResultXML
                .LeaveRequestDate = Me.LeaveRequestDate
                .LeaveRequestInfo = Me.LeaveRequestInfo
                .LeaveReason = Me.LeaveReason
                .LeaveReasonInfo = Me.LeaveReasonInfo
                .FinishDate = Me.FinishDate
                .ChangeRequestDate = Me.ChangeRequestDate
                .ChangeRequestInfo = Me.ChangeRequestInfo
                .Tags = Me.Tags

            End With

            Await AuditionApplicantProxy.UpdateAuditionApplicantToSyncAsync(True, syncAuditionApplicantModel, False)

        ElseIf ItemModel.WasDeleted Then

            ' Only the AuditionApplicant value is sent to identify the record to delete.
            Await AuditionApplicantProxy.DeleteAuditionApplicantToSyncAsync(True, Me.AuditionApplicant, False)

        End If

    End Function

End Class
