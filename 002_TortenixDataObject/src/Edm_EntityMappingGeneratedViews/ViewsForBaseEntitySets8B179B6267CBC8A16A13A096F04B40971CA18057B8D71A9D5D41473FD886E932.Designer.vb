Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        Private Function GetView45() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryEvent", "
    SELECT VALUE -- Constructing tblDiaryEvent
        [Models.Store.tblDiaryEvent](T1.tblDiaryEvent_DiaryEventID, T1.tblDiaryEvent_DiaryEventType, T1.tblDiaryEvent_ParentDiaryEventID, T1.tblDiaryEvent_Subject, T1.tblDiaryEvent_OwnerID, T1.tblDiaryEvent_PreventConflict, T1.tblDiaryEvent_RecurrenceStartDate, T1.tblDiaryEvent_RecurrenceEndType, T1.tblDiaryEvent_RecurrenceEndDate, T1.tblDiaryEvent_RecurrenceType, T1.tblDiaryEvent_RecurrencePeriod, T1.tblDiaryEvent_RecurrenceDayPattern, T1.tblDiaryEvent_RecurrenceDay, T1.tblDiaryEvent_RecurrenceRepeat)
    FROM (
        SELECT 
            T.DiaryEventID AS tblDiaryEvent_DiaryEventID, 
            T.DiaryEventType AS tblDiaryEvent_DiaryEventType, 
            T.ParentDiaryEventID AS tblDiaryEvent_ParentDiaryEventID, 
            T.Subject AS tblDiaryEvent_Subject, 
            T.OwnerID AS tblDiaryEvent_OwnerID, 
            T.PreventConflict AS tblDiaryEvent_PreventConflict, 
            T.RecurrenceStartDate AS tblDiaryEvent_RecurrenceStartDate, 
            T.RecurrenceEndType AS tblDiaryEvent_RecurrenceEndType, 
            T.RecurrenceEndDate AS tblDiaryEvent_RecurrenceEndDate, 
            T.RecurrenceType AS tblDiaryEvent_RecurrenceType, 
            T.RecurrencePeriod AS tblDiaryEvent_RecurrencePeriod, 
            T.RecurrenceDayPattern AS tblDiaryEvent_RecurrenceDayPattern, 
            T.RecurrenceDay AS tblDiaryEvent_RecurrenceDay, 
            T.RecurrenceRepeat AS tblDiaryEvent_RecurrenceRepeat, 
            True AS _from0
        FROM Entities.tblDiaryEvents AS T
    ) AS T1")
        End Function
        
        Private Function GetView46() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim queryExpression As System.Text.StringBuilder = New System.Text.StringBuilder(2611) 
            queryExpression.Append("
    SELECT VALUE -- Constructing tblDiaryEventActivity
        [Models.Store.")
            queryExpression.Append("tblDiaryEventActivity](T1.tblDiaryEventActivity_DiaryEventActivityID, T1.tblDiar")
            queryExpression.Append("yEventActivity_DiaryEventID, T1.tblDiaryEventActivity_CourseModule, T1.tblDiaryE")
            queryExpression.Append("ventActivity_BillingContactID, T1.tblDiaryEventActivity_Activity, T1.tblDiaryEve")
            queryExpression.Append("ntActivity_ChargeBasis, T1.tblDiaryEventActivity_BillingType, T1.tblDiaryEventAc")
            queryExpression.Append("tivity_DynamicDuration, T1.tblDiaryEventActivity_CustomerOrderNo, T1.tblDiaryEve")
            queryExpression.Append("ntActivity_PublishOnLine, T1.tblDiaryEventActivity_ActivityRate1, T1.tblDiaryEve")
            queryExpression.Append("ntActivity_ActivityRate2, T1.tblDiaryEventActivity_ActivityRate3, T1.tblDiaryEve")
            queryExpression.Append("ntActivity_ActivityRate4, T1.tblDiaryEventActivity_YearGroup, T1.tblDiaryEventAc")
            queryExpression.Append("tivity_RemindOwner, T1.tblDiaryEventActivity_RemindTeachers, T1.tblDiaryEventAct")
            queryExpression.Append("ivity_RemindPupils, T1.tblDiaryEventActivity_RemindParents, T1.tblDiaryEventActi")
            queryExpression.Append("vity_RemindBefore, T1.tblDiaryEventActivity_FillType, T1.tblDiaryEventActivity_M")
            queryExpression.Append("axSessions)
    FROM (
        SELECT 
            T.DiaryEventActivityID AS ")
            queryExpression.Append("tblDiaryEventActivity_DiaryEventActivityID, 
            T.DiaryEventID AS tblD")
            queryExpression.Append("iaryEventActivity_DiaryEventID, 
            T.CourseModule AS tblDiaryEventAct")
            queryExpression.Append("ivity_CourseModule, 
            T.BillingContactID AS tblDiaryEventActivity_Bi")
            queryExpression.Append("llingContactID, 
            T.Activity AS tblDiaryEventActivity_Activity, 
  ")
            queryExpression.Append("          T.ChargeBasis AS tblDiaryEventActivity_ChargeBasis, 
            T.Bi")
            queryExpression.Append("llingType AS tblDiaryEventActivity_BillingType, 
            T.DynamicDuration ")
            queryExpression.Append("AS tblDiaryEventActivity_DynamicDuration, 
            T.CustomerOrderNo AS tbl")
            queryExpression.Append("DiaryEventActivity_CustomerOrderNo, 
            T.PublishOnLine AS tblDiaryEve")
            queryExpression.Append("ntActivity_PublishOnLine, 
            T.ActivityRate1 AS tblDiaryEventActivity")
            queryExpression.Append("_ActivityRate1, 
            T.ActivityRate2 AS tblDiaryEventActivity_ActivityR")
            queryExpression.Append("ate2, 
            T.ActivityRate3 AS tblDiaryEventActivity_ActivityRate3, 
  ")
            queryExpression.Append("          T.ActivityRate4 AS tblDiaryEventActivity_ActivityRate4, 
            ")
            queryExpression.Append("T.YearGroup AS tblDiaryEventActivity_YearGroup, 
            T.RemindOwner AS t")
            queryExpression.Append("blDiaryEventActivity_RemindOwner, 
            T.RemindTeachers AS tblDiaryEven")
            queryExpression.Append("tActivity_RemindTeachers, 
            T.RemindPupils AS tblDiaryEventActivity_")
            queryExpression.Append("RemindPupils, 
            T.RemindParents AS tblDiaryEventActivity_RemindParen")
            queryExpression.Append("ts, 
            T.RemindBefore AS tblDiaryEventActivity_RemindBefore, 
      ")
            queryExpression.Append("      T.FillType AS tblDiaryEventActivity_FillType, 
            T.MaxSessions ")
            queryExpression.Append("AS tblDiaryEventActivity_MaxSessions, 
            True AS _from0
        FROM")
            queryExpression.Append(" Entities.tblDiaryEventActivities AS T
    ) AS T1")
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryEventActivity", queryExpression.ToString())
        End Function
        
        Private Function GetView47() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim queryExpression As System.Text.StringBuilder = New System.Text.StringBuilder(2438) 
            queryExpression.Append("
    SELECT VALUE -- Constructing tblDiaryPupil
        [Models.Store.tblDiary")
            queryExpression.Append("Pupil](T1.tblDiaryPupil_DiaryPupilID, T1.tblDiaryPupil_DiaryActivityID, T1.tblDi")
            queryExpression.Append("aryPupil_PupilPathID, T1.tblDiaryPupil_SessionNo, T1.tblDiaryPupil_SessionMakeUp")
            queryExpression.Append("No, T1.tblDiaryPupil_Offset, T1.tblDiaryPupil_Duration, T1.tblDiaryPupil_Contact")
            queryExpression.Append("ID, T1.tblDiaryPupil_BillingStatus, T1.tblDiaryPupil_Notes, T1.tblDiaryPupil_Reg")
            queryExpression.Append("istryKey, T1.tblDiaryPupil_PupilBillingPeriod, T1.tblDiaryPupil_TeachingGroup, T")
            queryExpression.Append("1.tblDiaryPupil_Assessment, T1.tblDiaryPupil_Subject, T1.tblDiaryPupil_ActivityR")
            queryExpression.Append("ate, T1.tblDiaryPupil_Debtor, T1.tblDiaryPupil_Remission, T1.tblDiaryPupil_Subsi")
            queryExpression.Append("dy, T1.tblDiaryPupil_UnaccompaniedLeaver, T1.tblDiaryPupil_PreviousExperience, T")
            queryExpression.Append("1.tblDiaryPupil_StartingLevel, T1.tblDiaryPupil_RequiresAssessment, T1.tblDiaryP")
            queryExpression.Append("upil_CoachRoute, T1.tblDiaryPupil_CoachRouteStop)
    FROM (
        SELECT 
")
            queryExpression.Append("            T.DiaryPupilID AS tblDiaryPupil_DiaryPupilID, 
            T.DiaryA")
            queryExpression.Append("ctivityID AS tblDiaryPupil_DiaryActivityID, 
            T.PupilPathID AS tblDi")
            queryExpression.Append("aryPupil_PupilPathID, 
            T.SessionNo AS tblDiaryPupil_SessionNo, 
  ")
            queryExpression.Append("          T.SessionMakeUpNo AS tblDiaryPupil_SessionMakeUpNo, 
            T.Of")
            queryExpression.Append("fset AS tblDiaryPupil_Offset, 
            T.Duration AS tblDiaryPupil_Duration")
            queryExpression.Append(", 
            T.ContactID AS tblDiaryPupil_ContactID, 
            T.BillingS")
            queryExpression.Append("tatus AS tblDiaryPupil_BillingStatus, 
            T.Notes AS tblDiaryPupil_Not")
            queryExpression.Append("es, 
            T.RegistryKey AS tblDiaryPupil_RegistryKey, 
            T.Pu")
            queryExpression.Append("pilBillingPeriod AS tblDiaryPupil_PupilBillingPeriod, 
            T.TeachingGr")
            queryExpression.Append("oup AS tblDiaryPupil_TeachingGroup, 
            T.Assessment AS tblDiaryPupil_")
            queryExpression.Append("Assessment, 
            T.Subject AS tblDiaryPupil_Subject, 
            T.Ac")
            queryExpression.Append("tivityRate AS tblDiaryPupil_ActivityRate, 
            T.Debtor AS tblDiaryPupi")
            queryExpression.Append("l_Debtor, 
            T.Remission AS tblDiaryPupil_Remission, 
            T.")
            queryExpression.Append("Subsidy AS tblDiaryPupil_Subsidy, 
            T.UnaccompaniedLeaver AS tblDiar")
            queryExpression.Append("yPupil_UnaccompaniedLeaver, 
            T.PreviousExperience AS tblDiaryPupil_")
            queryExpression.Append("PreviousExperience, 
            T.StartingLevel AS tblDiaryPupil_StartingLevel")
            queryExpression.Append(", 
            T.RequiresAssessment AS tblDiaryPupil_RequiresAssessment, 
    ")
            queryExpression.Append("        T.CoachRoute AS tblDiaryPupil_CoachRoute, 
            T.CoachRouteStop")
            queryExpression.Append(" AS tblDiaryPupil_CoachRouteStop, 
            True AS _from0
        FROM Ent")
            queryExpression.Append("ities.tblDiaryPupils AS T
    ) AS T1")
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryPupil", queryExpression.ToString())
        End Function
        
        Private Function GetView48() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryTeacher", "
    SELECT VALUE -- Constructing tblDiaryTeacher
        [Models.Store.tblDiaryTeacher](T1.tblDiaryTeacher_DiaryTeacherID, T1.tblDiaryTeacher_DiaryActivityID, T1.tblDiaryTeacher_SessionNo, T1.tblDiaryTeacher_SessionMakeUpNo, T1.tblDiaryTeacher_StartDateTime, T1.tblDiaryTeacher_Duration, T1.tblDiaryTeacher_TeacherID, T1.tblDiaryTeacher_EntryType, T1.tblDiaryTeacher_TravelMileage, T1.tblDiaryTeacher_PaymentType, T1.tblDiaryTeacher_PayScale, T1.tblDiaryTeacher_PayScalePoint, T1.tblDiaryTeacher_TaskResult, T1.tblDiaryTeacher_AdhocPayment, T1.tblDiaryTeacher_ExpensePayment, T1.tblDiaryTeacher_PayAuthorizedBy, T1.tblDiaryTeacher_PayAuthorizedDate, T1.tblDiaryTeacher_PayClaimProcessed, T1.tblDiaryTeacher_Description)
    FROM (
        SELECT 
            T.DiaryTeacherID AS tblDiaryTeacher_DiaryTeacherID, 
            T.DiaryActivityID AS tblDiaryTeacher_DiaryActivityID, 
            T.SessionNo AS tblDiaryTeacher_SessionNo, 
            T.SessionMakeUpNo AS tblDiaryTeacher_SessionMakeUpNo, 
            T.StartDateTime AS tblDiaryTeacher_StartDateTime, 
            T.Duration AS tblDiaryTeacher_Duration, 
            T.TeacherID AS tblDiaryTeacher_TeacherID, 
            T.EntryType AS tblDiaryTeacher_EntryType, 
            T.TravelMileage AS tblDiaryTeacher_TravelMileage, 
            T.PaymentType AS tblDiaryTeacher_PaymentType, 
            T.PayScale AS tblDiaryTeacher_PayScale, 
            T.PayScalePoint AS tblDiaryTeacher_PayScalePoint, 
            T.TaskResult AS tblDiaryTeacher_TaskResult, 
            T.AdhocPayment AS tblDiaryTeacher_AdhocPayment, 
            T.ExpensePayment AS tblDiaryTeacher_ExpensePayment, 
            T.PayAuthorizedBy AS tblDiaryTeacher_PayAuthorizedBy, 
            T.PayAuthorizedDate AS tblDiaryTeacher_PayAuthorizedDate, 
            T.PayClaimProcessed AS tblDiaryTeacher_PayClaimProcessed, 
            T.Description AS tblDiaryTeacher_Description, 
            True AS _from0
        FROM Entities.tblDiaryTeachers AS T
    ) AS T1")
        End Function
        
        Private Function GetView49() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim queryExpression As System.Text.StringBuilder = New System.Text.StringBuilder(2303) 
            queryExpression.Append("
    SELECT VALUE -- Constructing tblDiaryTeacherActivity
        [Models.Stor")
            queryExpression.Append("e.tblDiaryTeacherActivity](T1.tblDiaryTeacherActivity_DiaryTeacherActivityID, T1")
            queryExpression.Append(".tblDiaryTeacherActivity_StartDateTime, T1.tblDiaryTeacherActivity_EndDateTime, ")
            queryExpression.Append("T1.tblDiaryTeacherActivity_Duration, T1.tblDiaryTeacherActivity_TravelTime, T1.t")
            queryExpression.Append("blDiaryTeacherActivity_TravelMileage, T1.tblDiaryTeacherActivity_TeacherContract")
            queryExpression.Append("LineDetail, T1.tblDiaryTeacherActivity_TaskResult, T1.tblDiaryTeacherActivity_Mo")
            queryExpression.Append("dified, T1.tblDiaryTeacherActivity_Confirmed, T1.tblDiaryTeacherActivity_PayAuth")
            queryExpression.Append("orizedBy, T1.tblDiaryTeacherActivity_PayAuthorizedDate, T1.tblDiaryTeacherActivi")
            queryExpression.Append("ty_PayClaimProcessed, T1.tblDiaryTeacherActivity_SessionNo, T1.tblDiaryTeacherAc")
            queryExpression.Append("tivity_SessionMakeUpNo, T1.tblDiaryTeacherActivity_OrgDuration, T1.tblDiaryTeach")
            queryExpression.Append("erActivity_OrgStartDateTime, T1.tblDiaryTeacherActivity_DiaryVenueId)
    FROM ")
            queryExpression.Append("(
        SELECT 
            T.DiaryTeacherActivityID AS tblDiaryTeacherActiv")
            queryExpression.Append("ity_DiaryTeacherActivityID, 
            T.StartDateTime AS tblDiaryTeacherActi")
            queryExpression.Append("vity_StartDateTime, 
            T.EndDateTime AS tblDiaryTeacherActivity_EndDa")
            queryExpression.Append("teTime, 
            T.Duration AS tblDiaryTeacherActivity_Duration, 
        ")
            queryExpression.Append("    T.TravelTime AS tblDiaryTeacherActivity_TravelTime, 
            T.TravelMi")
            queryExpression.Append("leage AS tblDiaryTeacherActivity_TravelMileage, 
            T.TeacherContractL")
            queryExpression.Append("ineDetail AS tblDiaryTeacherActivity_TeacherContractLineDetail, 
            T.")
            queryExpression.Append("TaskResult AS tblDiaryTeacherActivity_TaskResult, 
            T.Modified AS tb")
            queryExpression.Append("lDiaryTeacherActivity_Modified, 
            T.Confirmed AS tblDiaryTeacherActi")
            queryExpression.Append("vity_Confirmed, 
            T.PayAuthorizedBy AS tblDiaryTeacherActivity_PayAu")
            queryExpression.Append("thorizedBy, 
            T.PayAuthorizedDate AS tblDiaryTeacherActivity_PayAuth")
            queryExpression.Append("orizedDate, 
            T.PayClaimProcessed AS tblDiaryTeacherActivity_PayClai")
            queryExpression.Append("mProcessed, 
            T.SessionNo AS tblDiaryTeacherActivity_SessionNo, 
  ")
            queryExpression.Append("          T.SessionMakeUpNo AS tblDiaryTeacherActivity_SessionMakeUpNo, 
      ")
            queryExpression.Append("      T.OrgDuration AS tblDiaryTeacherActivity_OrgDuration, 
            T.OrgS")
            queryExpression.Append("tartDateTime AS tblDiaryTeacherActivity_OrgStartDateTime, 
            T.DiaryV")
            queryExpression.Append("enueId AS tblDiaryTeacherActivity_DiaryVenueId, 
            True AS _from0
  ")
            queryExpression.Append("      FROM Entities.tblDiaryTeacherActivities AS T
    ) AS T1")
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryTeacherActivity", queryExpression.ToString())
        End Function
        
        Private Function GetView50() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryTeacherActivityBreak", "
    SELECT VALUE -- Constructing tblDiaryTeacherActivityBreak
        [Models.Store.tblDiaryTeacherActivityBreak](T1.tblDiaryTeacherActivityBreak_DiaryTeacherActivityBreakID, T1.tblDiaryTeacherActivityBreak_DiaryTeacherActivityID, T1.tblDiaryTeacherActivityBreak_BreakTime, T1.tblDiaryTeacherActivityBreak_BreakDuration, T1.tblDiaryTeacherActivityBreak_PaidBreak)
    FROM (
        SELECT 
            T.DiaryTeacherActivityBreakID AS tblDiaryTeacherActivityBreak_DiaryTeacherActivityBreakID, 
            T.DiaryTeacherActivityID AS tblDiaryTeacherActivityBreak_DiaryTeacherActivityID, 
            T.BreakTime AS tblDiaryTeacherActivityBreak_BreakTime, 
            T.BreakDuration AS tblDiaryTeacherActivityBreak_BreakDuration, 
            T.PaidBreak AS tblDiaryTeacherActivityBreak_PaidBreak, 
            True AS _from0
        FROM Entities.tblDiaryTeacherActivityBreaks AS T
    ) AS T1")
        End Function
        
        Private Function GetView51() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryUser", "
    SELECT VALUE -- Constructing tblDiaryUser
        [Models.Store.tblDiaryUser](T1.tblDiaryUser_DiaryUserId, T1.tblDiaryUser_ContactId, T1.tblDiaryUser_DiaryVenueId, T1.tblDiaryUser_TeacherContractLineDetail, T1.tblDiaryUser_TaskResult, T1.tblDiaryUser_PayAuthorizedBy, T1.tblDiaryUser_OrgStartDateTime, T1.tblDiaryUser_StartDateTime, T1.tblDiaryUser_OrgDuration, T1.tblDiaryUser_Duration, T1.tblDiaryUser_PayAuthorizedDate, T1.tblDiaryUser_PayClaimProcessed, T1.tblDiaryUser_BreakTime, T1.tblDiaryUser_TravelTime, T1.tblDiaryUser_TravelMileage)
    FROM (
        SELECT 
            T.DiaryUserId AS tblDiaryUser_DiaryUserId, 
            T.ContactId AS tblDiaryUser_ContactId, 
            T.DiaryVenueId AS tblDiaryUser_DiaryVenueId, 
            T.TeacherContractLineDetail AS tblDiaryUser_TeacherContractLineDetail, 
            T.TaskResult AS tblDiaryUser_TaskResult, 
            T.PayAuthorizedBy AS tblDiaryUser_PayAuthorizedBy, 
            T.OrgStartDateTime AS tblDiaryUser_OrgStartDateTime, 
            T.StartDateTime AS tblDiaryUser_StartDateTime, 
            T.OrgDuration AS tblDiaryUser_OrgDuration, 
            T.Duration AS tblDiaryUser_Duration, 
            T.PayAuthorizedDate AS tblDiaryUser_PayAuthorizedDate, 
            T.PayClaimProcessed AS tblDiaryUser_PayClaimProcessed, 
            T.BreakTime AS tblDiaryUser_BreakTime, 
            T.TravelTime AS tblDiaryUser_TravelTime, 
            T.TravelMileage AS tblDiaryUser_TravelMileage, 
            True AS _from0
        FROM Entities.tblDiaryUsers AS T
    ) AS T1")
        End Function
        
        Private Function GetView52() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDiaryVenue", "
    SELECT VALUE -- Constructing tblDiaryVenue
        [Models.Store.tblDiaryVenue](T1.tblDiaryVenue_DiaryVenueId, T1.tblDiaryVenue_StartDateTime, T1.tblDiaryVenue_Duration, T1.tblDiaryVenue_SessionNo, T1.tblDiaryVenue_SessionMakeUpNo, T1.tblDiaryVenue_BillingStatus, T1.tblDiaryVenue_Schedule, T1.tblDiaryVenue_TaskResult, T1.tblDiaryVenue_VenueRoom, T1.tblDiaryVenue_ExtraSession, T1.tblDiaryVenue_Modified, T1.tblDiaryVenue_OrgDuration, T1.tblDiaryVenue_OrgStartDateTime, T1.tblDiaryVenue_OrgVenueRoom, T1.tblDiaryVenue_Notes)
    FROM (
        SELECT 
            T.DiaryVenueId AS tblDiaryVenue_DiaryVenueId, 
            T.StartDateTime AS tblDiaryVenue_StartDateTime, 
            T.Duration AS tblDiaryVenue_Duration, 
            T.SessionNo AS tblDiaryVenue_SessionNo, 
            T.SessionMakeUpNo AS tblDiaryVenue_SessionMakeUpNo, 
            T.BillingStatus AS tblDiaryVenue_BillingStatus, 
            T.Schedule AS tblDiaryVenue_Schedule, 
            T.TaskResult AS tblDiaryVenue_TaskResult, 
            T.VenueRoom AS tblDiaryVenue_VenueRoom, 
            T.ExtraSession AS tblDiaryVenue_ExtraSession, 
            T.Modified AS tblDiaryVenue_Modified, 
            T.OrgDuration AS tblDiaryVenue_OrgDuration, 
            T.OrgStartDateTime AS tblDiaryVenue_OrgStartDateTime, 
            T.OrgVenueRoom AS tblDiaryVenue_OrgVenueRoom, 
            T.Notes AS tblDiaryVenue_Notes, 
            True AS _from0
        FROM Entities.tblDiaryVenues AS T
    ) AS T1")
        End Function
        
        Private Function GetView53() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLCreditLine", "
    SELECT VALUE -- Constructing tblDLCreditLine
        [Models.Store.tblDLCreditLine](T1.tblDLCreditLine_TransId, T1.tblDLCreditLine_TransLineNo, T1.tblDLCreditLine_SourceType, T1.tblDLCreditLine_SourceID, T1.tblDLCreditLine_VATCode, T1.tblDLCreditLine_VatRate, T1.tblDLCreditLine_GoodsValue, T1.tblDLCreditLine_VatValue, T1.tblDLCreditLine_Narrative, T1.tblDLCreditLine_TransLineID, T1.tblDLCreditLine_LedgerCodeID, T1.tblDLCreditLine_Funding, T1.tblDLCreditLine_Department)
    FROM (
        SELECT 
            T.TransId AS tblDLCreditLine_TransId, 
            T.TransLineNo AS tblDLCreditLine_TransLineNo, 
            T.SourceType AS tblDLCreditLine_SourceType, 
            T.SourceID AS tblDLCreditLine_SourceID, 
            T.VATCode AS tblDLCreditLine_VATCode, 
            T.VatRate AS tblDLCreditLine_VatRate, 
            T.GoodsValue AS tblDLCreditLine_GoodsValue, 
            T.VatValue AS tblDLCreditLine_VatValue, 
            T.Narrative AS tblDLCreditLine_Narrative, 
            T.TransLineID AS tblDLCreditLine_TransLineID, 
            T.LedgerCodeID AS tblDLCreditLine_LedgerCodeID, 
            T.Funding AS tblDLCreditLine_Funding, 
            T.Department AS tblDLCreditLine_Department, 
            True AS _from0
        FROM Entities.tblDLCreditLines AS T
    ) AS T1")
        End Function
        
        Private Function GetView54() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLCreditLineSubmission", "
    SELECT VALUE -- Constructing tblDLCreditLineSubmission
        [Models.Store.tblDLCreditLineSubmission](T1.tblDLCreditLineSubmission_TransID, T1.tblDLCreditLineSubmission_TransLineNo, T1.tblDLCreditLineSubmission_SourceType, T1.tblDLCreditLineSubmission_SourceID, T1.tblDLCreditLineSubmission_Vatcode, T1.tblDLCreditLineSubmission_VatRate, T1.tblDLCreditLineSubmission_GoodsValue, T1.tblDLCreditLineSubmission_VatValue, T1.tblDLCreditLineSubmission_Narrative, T1.tblDLCreditLineSubmission_CreditLineSubmission, T1.tblDLCreditLineSubmission_LedgerCodeID, T1.tblDLCreditLineSubmission_Department, T1.tblDLCreditLineSubmission_Funding)
    FROM (
        SELECT 
            T.TransID AS tblDLCreditLineSubmission_TransID, 
            T.TransLineNo AS tblDLCreditLineSubmission_TransLineNo, 
            T.SourceType AS tblDLCreditLineSubmission_SourceType, 
            T.SourceID AS tblDLCreditLineSubmission_SourceID, 
            T.Vatcode AS tblDLCreditLineSubmission_Vatcode, 
            T.VatRate AS tblDLCreditLineSubmission_VatRate, 
            T.GoodsValue AS tblDLCreditLineSubmission_GoodsValue, 
            T.VatValue AS tblDLCreditLineSubmission_VatValue, 
            T.Narrative AS tblDLCreditLineSubmission_Narrative, 
            T.CreditLineSubmission AS tblDLCreditLineSubmission_CreditLineSubmission, 
            T.LedgerCodeID AS tblDLCreditLineSubmission_LedgerCodeID, 
            T.Department AS tblDLCreditLineSubmission_Department, 
            T.Funding AS tblDLCreditLineSubmission_Funding, 
            True AS _from0
        FROM Entities.tblDLCreditLineSubmissions AS T
    ) AS T1")
        End Function
    End Class
End Namespace
