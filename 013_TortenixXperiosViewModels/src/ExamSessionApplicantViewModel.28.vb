' Sends one exam session applicant's pending change to a sync server, and resolves cached lookup
' view models from a field-address string. UpdateToSyncAsync reads the item model's change flags.
' For an added or modified record it builds a fresh ExamSessionApplicantModel from the view
' model's properties and sends it as an update. For a deleted record it sends only the key as a
' delete. GetLookupByValue returns whichever lookup field the address names, so it only gives back
' lookups that the Ensure/Load methods have already filled.
Option Explicit On

Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels

Partial Public Class ExamSessionApplicantViewModel

    ''' <summary>
    ''' The added-or-modified test runs first, so an item with both flags set is sent as an update
    ''' and never as a delete. When neither flag is set, the task completes without contacting the
    ''' proxy.
    ''' </summary>
    Public Async Function UpdateToSyncAsync(ByVal pv_SyncServerProxy As Tortenix.Xperios.ClientServices.SyncServerProxy) As Threading.Tasks.Task
        If Me.ItemModel.WasAddedOrModified Then
            ' The outgoing model is filled from the view model's own properties, so it carries the
            ' values currently shown and edited rather than whatever the item model held when it
            ' was loaded.
            Dim OutgoingModel As New ExamSessionApplicantModel
            OutgoingModel.ExamSessionApplicant = Me.ExamSessionApplicant
            OutgoingModel.ExamSession = Me.ExamSession
            OutgoingModel.PupilID = Me.PupilID
            OutgoingModel.Debtor = Me.Debtor
            OutgoingModel.Booker = Me.Booker
            OutgoingModel.InvoiceTransID = Me.InvoiceTransID
            OutgoingModel.Status = Me.Status
            OutgoingModel.ApplicationDateTime = Me.ApplicationDateTime
            OutgoingModel.ApplicationRef = Me.ApplicationRef
            OutgoingModel.Fee = Me.Fee
            OutgoingModel.DiscountCodeID = Me.DiscountCodeID
            OutgoingModel.DiscountCodeAmt = Me.DiscountCodeAmt
            OutgoingModel.Bursary1 = Me.Bursary1
            OutgoingModel.Bursary2 = Me.Bursary2
            OutgoingModel.Bursary1Amt = Me.Bursary1Amt
            OutgoingModel.Bursary2Amt = Me.Bursary2Amt
            OutgoingModel.GoodsValue = Me.GoodsValue
            OutgoingModel.VATCode = Me.VATCode
            OutgoingModel.VATRate = Me.VATRate
            OutgoingModel.VATValue = Me.VATValue
            OutgoingModel.InterestSource = Me.InterestSource
            OutgoingModel.AdditionalInformationXML = Me.AdditionalInformationXML
            OutgoingModel.AdditionalInformationForm = Me.AdditionalInformationForm
            OutgoingModel.LeaveRequestDate = Me.LeaveRequestDate
            OutgoingModel.LeaveRequestInfo = Me.LeaveRequestInfo
            OutgoingModel.LeaveReason = Me.LeaveReason
            OutgoingModel.LeaveReasonInfo = Me.LeaveReasonInfo
            OutgoingModel.FinishDate = Me.FinishDate
            OutgoingModel.ChangeRequestDate = Me.ChangeRequestDate
            OutgoingModel.ChangeRequestInfo = Me.ChangeRequestInfo
            OutgoingModel.ExamTime = Me.ExamTime
            OutgoingModel.ExamCentre = Me.ExamCentre
            OutgoingModel.UnavailableDates = Me.UnavailableDates
            OutgoingModel.TeacherGivenPermission = Me.TeacherGivenPermission
            OutgoingModel.ApplicantsTeacherName = Me.ApplicantsTeacherName
            OutgoingModel.ApplicantsTeacherEmail = Me.ApplicantsTeacherEmail
            OutgoingModel.PrerequisiteResult = Me.PrerequisiteResult
            OutgoingModel.PrerequisiteDate = Me.PrerequisiteDate
            OutgoingModel.Subject = Me.Subject
            OutgoingModel.Notes = Me.Notes
            OutgoingModel.ExamSessionGrade = Me.ExamSessionGrade
            OutgoingModel.AccompanistRequired = Me.AccompanistRequired
            OutgoingModel.AccompanistCost = Me.AccompanistCost
            OutgoingModel.Tags = Me.Tags
            OutgoingModel.ExamSessionTimeSlot = Me.ExamSessionTimeSlot
            OutgoingModel.Remission = Me.Remission
            OutgoingModel.RemissionAmt = Me.RemissionAmt
            OutgoingModel.Subsidy = Me.Subsidy
            OutgoingModel.SubsidyAmt = Me.SubsidyAmt
            OutgoingModel.DiscountDsc = Me.DiscountDsc
            OutgoingModel.Discount = Me.Discount
            OutgoingModel.MultiDiscountType = Me.MultiDiscountType
            OutgoingModel.MultiDiscountValue = Me.MultiDiscountValue
            OutgoingModel.MultiDiscount = Me.MultiDiscount
            OutgoingModel.SiblingDiscountType = Me.SiblingDiscountType
            OutgoingModel.SiblingDiscountValue = Me.SiblingDiscountValue
            OutgoingModel.SiblingDiscount = Me.SiblingDiscount
            OutgoingModel.Narrative = Me.Narrative
            ' The proxy call is awaited, so the returned task finishes only after the server call
            ' does, and any exception from the proxy reaches the caller. The same True argument is
            ' passed on both the update and delete paths.
            Await pv_SyncServerProxy.UpdateExamSessionApplicantToSyncAsync(True, OutgoingModel)
        ElseIf Me.ItemModel.WasDeleted Then
            ' A delete sends only the ExamSessionApplicant key, not the record's fields.
            Await pv_SyncServerProxy.DeleteExamSessionApplicantToSyncAsync(True, Me.ExamSessionApplicant)
        End If
    End Function


''' <summary>
''' Matches the field address against fixed strings and returns the matching cached lookup field.
''' pv_DisplayValue is not read, so two addresses naming the same lookup table are told apart only
''' by the address. The result can be Nothing even for a known address if that lookup has not been
''' loaded yet.
''' </summary>
Public Overrides Function GetLookupByValue(ByVal pv_FieldAddress As String, ByVal pv_DisplayValue As String) As LookupItem
  ' Here if you have any generic lookup fields you will have to check the value and the pv_FieldAddress
  ' to point to the generic lookup member fields and return them accordingly.  Else you risk returning
  ' the wrong lookup item.
  ' For example, there are some occasions when a database may have multiple fields which point to the same
  ' generic lookup table.  In order to differentiate the pv_FieldAddress has to be checked to reveal if it
  ' is part of a statement such as (Me.ContactCustomerLabel_DeliveryAddressLK.Value).

  Select Case pv_FieldAddress
            ' Each key must match the caller's address string exactly as written here, including
            ' its spelling, or the lookup falls through to Nothing.
            Case "Action_ExamSessionRoleLK"
                Return Me.m_Action_ExamSessionRoleLK
            Case "Debtor_DebtorLK"
                Return Me.m_Debtor_DebtorLK
            Case "DiscountType_PupilDiscountLK"
                Return Me.m_DiscountType_PupilDiscountLK
            Case "Disount_PupilDiscountLK"
                Return Me.m_Disount_PupilDiscountLK
            Case "DiscountNameLookup_LKDiscountLK"
                Return Me.m_DiscountNameLookup_LKDiscountLK
            Case "DiscountCode_DiscountCodeLK"
                Return Me.m_DiscountCode_DiscountCodeLK
            Case "Bursary1_DBursaryLK"
                Return Me.m_Bursary1_DBursaryLK
            Case "Bursary2_DBursaryLK"
                Return Me.m_Bursary2_DBursaryLK
            Case "VATCode_VATLK"
                Return Me.m_VATCode_VATLK
            Case "InterestSource_InterestLK"
                Return Me.m_InterestSource_InterestLK
            Case "AdditionalInformation_AdditionalInformationFormLK"
                Return Me.m_AdditionalInformation_AdditionalInformationFormLK
            Case "LeaveReason_LeaveReasonLK"
                Return Me.m_LeaveReason_LeaveReasonLK
            Case "ExamSessionGrade_ExamSessionGradeLK"
                Return Me.m_ExamSessionGrade_ExamSessionGradeLK
            Case "Subject_AttendanceLK"
                Return Me.m_Subject_AttendanceLK
            Case "Status_ExamSessionStatusLK"
                Return Me.m_Status_ExamSessionStatusLK
        End Select

  ' Any address not listed above yields Nothing, so callers must handle a missing lookup.
  Return Nothing
End Function

End Class
