' Builds one Entity SQL query text that maps the rows of the Entities.vwPupilLessons set onto the
' Models.Store.vwPupilLessons type, and hands it back paired with the name
' ModelsStoreContainer.vwPupilLessons. The class derives from the Entity Framework
' EntityViewContainer, and GetView592 is its only member here; it shares no state and needs no
' call order. Data flows one way: a StringBuilder receives one literal query, and its text becomes
' the value of the returned pair. Every column name appears in three places in that literal, so
' any rename must be made consistently in all of them.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Produces a fresh pair on each call, built from a constant literal, so every call yields
        ''' equal strings and nothing is cached or changed between calls. The key is the
        ''' container-qualified set name the view belongs to, and the value is the complete query
        ''' text. The method takes no input and has no empty, null or failing case of its own; any
        ''' error in the query text surfaces only when the caller parses or runs it, not here.
        ''' </summary>
        Private Function GetView592() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The number is only an initial capacity hint for the buffer. If the literal is
            ' longer, the StringBuilder grows by itself, and if it is shorter, the spare room is
            ' unused, so the returned text is the same either way and only allocation changes.
            Dim sb As New System.Text.StringBuilder(9678)
            ' The literal spans many source lines, so its line breaks and indentation become part
            ' of the query text. This matters because "-- Constructing vwPupilLessons" is an
            ' Entity SQL line comment that ends at the first newline; joining the lines would
            ' comment out the rest of the query. The inner SELECT renames each column T.X to
            ' vwPupilLessons_X and adds the constant True AS _from0, which the outer SELECT VALUE
            ' never passes on. The outer part calls the [Models.Store.vwPupilLessons] constructor
            ' positionally, so argument order must match the type's property order. For example,
            ' the first argument T1.vwPupilLessons_PupilID comes from T.PupilID and fills the
            ' first property. Adding, dropping or reordering a column therefore needs the same
            ' change in the constructor list, the inner projection and the types themselves.
            sb.Append("
    SELECT VALUE -- Constructing vwPupilLessons
        [Models.Store.vwPupilLessons](T1.vwPupilLessons_PupilID, T1.vwPupilLessons_VenueName, T1.vwPupilLessons_VenueContactID, T1.vwPupilLessons_VenueContactCategory, T1.vwPupilLessons_VenueArea, T1.vwPupilLessons_VenueDepartment, T1.vwPupilLessons_ActivityPlan, T1.vwPupilLessons_ActivityPlanDsc, T1.vwPupilLessons_Activity, T1.vwPupilLessons_ActivityDsc, T1.vwPupilLessons_ActivityGroupDsc, T1.vwPupilLessons_ActivityClassificationDsc, T1.vwPupilLessons_ActivityType, T1.vwPupilLessons_ActivityTypeDsc, T1.vwPupilLessons_CourseId, T1.vwPupilLessons_CourseDsc, T1.vwPupilLessons_CourseShortDsc, T1.vwPupilLessons_CourseModuleId, T1.vwPupilLessons_ModuleDsc, T1.vwPupilLessons_ModuleShortDsc, T1.vwPupilLessons_PrevYearsInTutiion, T1.vwPupilLessons_PupilTuitionID, T1.vwPupilLessons_TuitionStartDate, T1.vwPupilLessons_TuitionFinishDate, T1.vwPupilLessons_PupilTuitionDetail, T1.vwPupilLessons_TuitionDetailStartDate, T1.vwPupilLessons_TuitionDetailEndDate, T1.vwPupilLessons_TransferredFrom, T1.vwPupilLessons_TransferredTo, T1.vwPupilLessons_TransferredOutDate, T1.vwPupilLessons_LeaveReason, T1.vwPupilLessons_CoachRoute, T1.vwPupilLessons_CoachRouteDsc, T1.vwPupilLessons_CoachRouteStop, T1.vwPupilLessons_CoachRouteStopDsc, T1.vwPupilLessons_CoachRouteStopNo, T1.vwPupilLessons_CoachRouteDepartTime, T1.vwPupilLessons_CoachRouteReturnTime, T1.vwPupilLessons_BillingType, T1.vwPupilLessons_ProvisionType, T1.vwPupilLessons_PupilProvision, T1.vwPupilLessons_Provision, T1.vwPupilLessons_ProvisionPeriod, T1.vwPupilLessons_ProvisionPeriodDsc, T1.vwPupilLessons_ProvisionPeriodYear, T1.vwPupilLessons_ProvisionPeriodNo, T1.vwPupilLessons_ProvisionStartDate, T1.vwPupilLessons_ProvisionEndDate, T1.vwPupilLessons_Teachers, T1.vwPupilLessons_LessonType, T1.vwPupilLessons_LessonTypeDsc, T1.vwPupilLessons_FirstLessonDayDsc, T1.vwPupilLessons_FirstLessonDay, T1.vwPupilLessons_PupilStartTime, T1.vwPupilLessons_TeachingGroup, T1.vwPupilLessons_PupilOffset, T1.vwPupilLessons_PupilDuration, T1.vwPupilLessons_SubjectDsc, T1.vwPupilLessons_Subject, T1.vwPupilLessons_RemissionDsc, T1.vwPupilLessons_SubsidyDsc, T1.vwPupilLessons_CourseStartGrade, T1.vwPupilLessons_AssessmentCode, T1.vwPupilLessons_AssessmentValue, T1.vwPupilLessons_NQEQUIV, T1.vwPupilLessons_TuitionNotes, T1.vwPupilLessons_ActivityRateDsc, T1.vwPupilLessons_ActivityRateShortDsc, T1.vwPupilLessons_Debtor, T1.vwPupilLessons_AccountNo, T1.vwPupilLessons_DebtorName, T1.vwPupilLessons_DebtorAddressLine1, T1.vwPupilLessons_DebtorAddressLine2, T1.vwPupilLessons_DebtorTown, T1.vwPupilLessons_DebtorCounty, T1.vwPupilLessons_DebtorPostCode, T1.vwPupilLessons_DebtorLandLine1, T1.vwPupilLessons_DebtorMobile1, T1.vwPupilLessons_DebtorEmail, T1.vwPupilLessons_InvoiceTransID, T1.vwPupilLessons_InvoiceTransNo, T1.vwPupilLessons_PupilBillingPeriod, T1.vwPupilLessons_BillingPeriodDsc, T1.vwPupilLessons_BillingPeriod, T1.vwPupilLessons_BillingPeriodYear, T1.vwPupilLessons_BillingPeriodNo, T1.vwPupilLessons_BillingFromDate, T1.vwPupilLessons_BillingToDate, T1.vwPupilLessons_RequiresAudition, T1.vwPupilLessons_UnaccompaniedLeaver, T1.vwPupilLessons_SuspensionStarts, T1.vwPupilLessons_SuspensionEnds, T1.vwPupilLessons_RecordCount, T1.vwPupilLessons_HireID, T1.vwPupilLessons_SubsidyInvoiceTransID, T1.vwPupilLessons_ContractType)
    FROM (
        SELECT 
            T.PupilID AS vwPupilLessons_PupilID, 
            T.VenueName AS vwPupilLessons_VenueName, 
            T.VenueContactID AS vwPupilLessons_VenueContactID, 
            T.VenueContactCategory AS vwPupilLessons_VenueContactCategory, 
            T.VenueArea AS vwPupilLessons_VenueArea, 
            T.VenueDepartment AS vwPupilLessons_VenueDepartment, 
            T.ActivityPlan AS vwPupilLessons_ActivityPlan, 
            T.ActivityPlanDsc AS vwPupilLessons_ActivityPlanDsc, 
            T.Activity AS vwPupilLessons_Activity, 
            T.ActivityDsc AS vwPupilLessons_ActivityDsc, 
            T.ActivityGroupDsc AS vwPupilLessons_ActivityGroupDsc, 
            T.ActivityClassificationDsc AS vwPupilLessons_ActivityClassificationDsc, 
            T.ActivityType AS vwPupilLessons_ActivityType, 
            T.ActivityTypeDsc AS vwPupilLessons_ActivityTypeDsc, 
            T.CourseId AS vwPupilLessons_CourseId, 
            T.CourseDsc AS vwPupilLessons_CourseDsc, 
            T.CourseShortDsc AS vwPupilLessons_CourseShortDsc, 
            T.CourseModuleId AS vwPupilLessons_CourseModuleId, 
            T.ModuleDsc AS vwPupilLessons_ModuleDsc, 
            T.ModuleShortDsc AS vwPupilLessons_ModuleShortDsc, 
            T.PrevYearsInTutiion AS vwPupilLessons_PrevYearsInTutiion, 
            T.PupilTuitionID AS vwPupilLessons_PupilTuitionID, 
            T.TuitionStartDate AS vwPupilLessons_TuitionStartDate, 
            T.TuitionFinishDate AS vwPupilLessons_TuitionFinishDate, 
            T.PupilTuitionDetail AS vwPupilLessons_PupilTuitionDetail, 
            T.TuitionDetailStartDate AS vwPupilLessons_TuitionDetailStartDate, 
            T.TuitionDetailEndDate AS vwPupilLessons_TuitionDetailEndDate, 
            T.TransferredFrom AS vwPupilLessons_TransferredFrom, 
            T.TransferredTo AS vwPupilLessons_TransferredTo, 
            T.TransferredOutDate AS vwPupilLessons_TransferredOutDate, 
            T.LeaveReason AS vwPupilLessons_LeaveReason, 
            T.CoachRoute AS vwPupilLessons_CoachRoute, 
            T.CoachRouteDsc AS vwPupilLessons_CoachRouteDsc, 
            T.CoachRouteStop AS vwPupilLessons_CoachRouteStop, 
            T.CoachRouteStopDsc AS vwPupilLessons_CoachRouteStopDsc, 
            T.CoachRouteStopNo AS vwPupilLessons_CoachRouteStopNo, 
            T.CoachRouteDepartTime AS vwPupilLessons_CoachRouteDepartTime, 
            T.CoachRouteReturnTime AS vwPupilLessons_CoachRouteReturnTime, 
            T.BillingType AS vwPupilLessons_BillingType, 
            T.ProvisionType AS vwPupilLessons_ProvisionType, 
            T.PupilProvision AS vwPupilLessons_PupilProvision, 
            T.Provision AS vwPupilLessons_Provision, 
            T.ProvisionPeriod AS vwPupilLessons_ProvisionPeriod, 
            T.ProvisionPeriodDsc AS vwPupilLessons_ProvisionPeriodDsc, 
            T.ProvisionPeriodYear AS vwPupilLessons_ProvisionPeriodYear, 
            T.ProvisionPeriodNo AS vwPupilLessons_ProvisionPeriodNo, 
            T.ProvisionStartDate AS vwPupilLessons_ProvisionStartDate, 
            T.ProvisionEndDate AS vwPupilLessons_ProvisionEndDate, 
            T.Teachers AS vwPupilLessons_Teachers, 
            T.LessonType AS vwPupilLessons_LessonType, 
            T.LessonTypeDsc AS vwPupilLessons_LessonTypeDsc, 
            T.FirstLessonDayDsc AS vwPupilLessons_FirstLessonDayDsc, 
            T.FirstLessonDay AS vwPupilLessons_FirstLessonDay, 
            T.PupilStartTime AS vwPupilLessons_PupilStartTime, 
            T.TeachingGroup AS vwPupilLessons_TeachingGroup, 
            T.PupilOffset AS vwPupilLessons_PupilOffset, 
            T.PupilDuration AS vwPupilLessons_PupilDuration, 
            T.SubjectDsc AS vwPupilLessons_SubjectDsc, 
            T.Subject AS vwPupilLessons_Subject, 
            T.RemissionDsc AS vwPupilLessons_RemissionDsc, 
            T.SubsidyDsc AS vwPupilLessons_SubsidyDsc, 
            T.CourseStartGrade AS vwPupilLessons_CourseStartGrade, 
            T.AssessmentCode AS vwPupilLessons_AssessmentCode, 
            T.AssessmentValue AS vwPupilLessons_AssessmentValue, 
            T.NQEQUIV AS vwPupilLessons_NQEQUIV, 
            T.TuitionNotes AS vwPupilLessons_TuitionNotes, 
            T.ActivityRateDsc AS vwPupilLessons_ActivityRateDsc, 
            T.ActivityRateShortDsc AS vwPupilLessons_ActivityRateShortDsc, 
            T.Debtor AS vwPupilLessons_Debtor, 
            T.AccountNo AS vwPupilLessons_AccountNo, 
            T.DebtorName AS vwPupilLessons_DebtorName, 
            T.DebtorAddressLine1 AS vwPupilLessons_DebtorAddressLine1, 
            T.DebtorAddressLine2 AS vwPupilLessons_DebtorAddressLine2, 
            T.DebtorTown AS vwPupilLessons_DebtorTown, 
            T.DebtorCounty AS vwPupilLessons_DebtorCounty, 
            T.DebtorPostCode AS vwPupilLessons_DebtorPostCode, 
            T.DebtorLandLine1 AS vwPupilLessons_DebtorLandLine1, 
            T.DebtorMobile1 AS vwPupilLessons_DebtorMobile1, 
            T.DebtorEmail AS vwPupilLessons_DebtorEmail, 
            T.InvoiceTransID AS vwPupilLessons_InvoiceTransID, 
            T.InvoiceTransNo AS vwPupilLessons_InvoiceTransNo, 
            T.PupilBillingPeriod AS vwPupilLessons_PupilBillingPeriod, 
            T.BillingPeriodDsc AS vwPupilLessons_BillingPeriodDsc, 
            T.BillingPeriod AS vwPupilLessons_BillingPeriod, 
            T.BillingPeriodYear AS vwPupilLessons_BillingPeriodYear, 
            T.BillingPeriodNo AS vwPupilLessons_BillingPeriodNo, 
            T.BillingFromDate AS vwPupilLessons_BillingFromDate, 
            T.BillingToDate AS vwPupilLessons_BillingToDate, 
            T.RequiresAudition AS vwPupilLessons_RequiresAudition, 
            T.UnaccompaniedLeaver AS vwPupilLessons_UnaccompaniedLeaver, 
            T.SuspensionStarts AS vwPupilLessons_SuspensionStarts, 
            T.SuspensionEnds AS vwPupilLessons_SuspensionEnds, 
            T.RecordCount AS vwPupilLessons_RecordCount, 
            T.HireID AS vwPupilLessons_HireID, 
            T.SubsidyInvoiceTransID AS vwPupilLessons_SubsidyInvoiceTransID, 
            T.ContractType AS vwPupilLessons_ContractType, 
            True AS _from0
        FROM Entities.vwPupilLessons AS T
    ) AS T1")

            ' sb.ToString copies out the whole buffer, which at this point holds only the single
            ' appended literal, so the value is exactly that query text. The key string must name
            ' the same set the query constructs instances for; a key that does not match the
            ' query's target type would pair the view with the wrong set.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilLessons", sb.ToString)
        End Function

    End Class
End Namespace
