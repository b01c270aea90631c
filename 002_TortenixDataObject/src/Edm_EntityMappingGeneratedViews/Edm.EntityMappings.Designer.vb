Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        Private Function GetView555() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewEntry As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim stringBuilder As New System.Text.StringBuilder(5435)
            stringBuilder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwLessons" & vbCrLf &
                "        [Models.vwLesson](T1.vwLesson_VenueContactDsc, T1.vwLesson_VenueContactID, T1.vwLesson_CustomerContactID, T1.vwLesson_CustomerContactDsc, T1.vwLesson_ContactCategory, T1.vwLesson_ActivityTypeDsc, T1.vwLesson_ChargeBasis, T1.vwLesson_ActivityPlan, T1.vwLesson_ActivityPlanDsc, T1.vwLesson_ActivityPlanStartDate, T1.vwLesson_ActivityPlanEndDate, T1.vwLesson_GroupID, T1.vwLesson_GroupName, T1.vwLesson_Allowance, T1.vwLesson_AutoDiarise, T1.vwLesson_Frequency, T1.vwLesson_Activity, T1.vwLesson_ActivityRate, T1.vwLesson_ActivityRateDsc, T1.vwLesson_ProvisionType, T1.vwLesson_ProvisionTypeDsc, T1.vwLesson_ProvisionPeriod, T1.vwLesson_ProvisionPeriodDsc, T1.vwLesson_ProvisionPeriodYear, T1.vwLesson_ProvisionPeriodNo, T1.vwLesson_Provision, T1.vwLesson_ProvisionStartDate, T1.vwLesson_ProvisionEndDate, T1.vwLesson_DiscountPercentage, T1.vwLesson_VenueRoom, T1.vwLesson_Schedule, T1.vwLesson_ScheduleCreateDateTime, T1.[vwLesson.Teacher_s_], T1.vwLesson_FirstLessonTime, T1.vwLesson_FirstLessonDay, T1.vwLesson_FirstLessonDayDsc, T1.vwLesson_Duration, T1.vwLesson_NoOfSessions, T1.vwLesson_ProvisionPeriodFromDate, T1.vwLesson_ProvisionPeriodToDate, T1.vwLesson_ProvisionPeriodType, T1.vwLesson_ActivityDsc, T1.vwLesson_ActivityGroup, T1.vwLesson_ActivityGroupDsc, T1.vwLesson_ActivityClassificationDsc, T1.vwLesson_ActivityClassification, T1.vwLesson_VenueRoomDsc, T1.vwLesson_ActivityType, T1.vwLesson_ProvisionStatus, T1.vwLesson_FirstSession, T1.vwLesson_FirstSessionDateTime, T1.vwLesson_FirstSessionDuration, T1.vwLesson_ActivityPlanNotes, T1.vwLesson_ProvisionPupilCount, T1.vwLesson_ContractType, T1.vwLesson_CourseDsc, T1.vwLesson_CourseShortDsc, T1.vwLesson_ModuleDsc, T1.vwLesson_ModuleShortDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.VenueContactDsc AS vwLesson_VenueContactDsc, " & vbCrLf &
                "            T.VenueContactID AS vwLesson_VenueContactID, " & vbCrLf &
                "            T.CustomerContactID AS vwLesson_CustomerContactID, " & vbCrLf &
                "            T.CustomerContactDsc AS vwLesson_CustomerContactDsc, " & vbCrLf &
                "            T.ContactCategory AS vwLesson_ContactCategory, " & vbCrLf &
                "            T.ActivityTypeDsc AS vwLesson_ActivityTypeDsc, " & vbCrLf &
                "            T.ChargeBasis AS vwLesson_ChargeBasis, " & vbCrLf &
                "            T.ActivityPlan AS vwLesson_ActivityPlan, " & vbCrLf &
                "            T.ActivityPlanDsc AS vwLesson_ActivityPlanDsc, " & vbCrLf &
                "            T.ActivityPlanStartDate AS vwLesson_ActivityPlanStartDate, " & vbCrLf &
                "            T.ActivityPlanEndDate AS vwLesson_ActivityPlanEndDate, " & vbCrLf &
                "            T.GroupID AS vwLesson_GroupID, " & vbCrLf &
                "            T.GroupName AS vwLesson_GroupName, " & vbCrLf &
                "            T.Allowance AS vwLesson_Allowance, " & vbCrLf &
                "            T.AutoDiarise AS vwLesson_AutoDiarise, " & vbCrLf &
                "            T.Frequency AS vwLesson_Frequency, " & vbCrLf &
                "            T.Activity AS vwLesson_Activity, " & vbCrLf &
                "            T.ActivityRate AS vwLesson_ActivityRate, " & vbCrLf &
                "            T.ActivityRateDsc AS vwLesson_ActivityRateDsc, " & vbCrLf &
                "            T.ProvisionType AS vwLesson_ProvisionType, " & vbCrLf &
                "            T.ProvisionTypeDsc AS vwLesson_ProvisionTypeDsc, " & vbCrLf &
                "            T.ProvisionPeriod AS vwLesson_ProvisionPeriod, " & vbCrLf &
                "            T.ProvisionPeriodDsc AS vwLesson_ProvisionPeriodDsc, " & vbCrLf &
                "            T.ProvisionPeriodYear AS vwLesson_ProvisionPeriodYear, " & vbCrLf &
                "            T.ProvisionPeriodNo AS vwLesson_ProvisionPeriodNo, " & vbCrLf &
                "            T.Provision AS vwLesson_Provision, " & vbCrLf &
                "            T.ProvisionStartDate AS vwLesson_ProvisionStartDate, " & vbCrLf &
                "            T.ProvisionEndDate AS vwLesson_ProvisionEndDate, " & vbCrLf &
                "            T.DiscountPercentage AS vwLesson_DiscountPercentage, " & vbCrLf &
                "            T.VenueRoom AS vwLesson_VenueRoom, " & vbCrLf &
                "            T.Schedule AS vwLesson_Schedule, " & vbCrLf &
                "            T.ScheduleCreateDateTime AS vwLesson_ScheduleCreateDateTime, " & vbCrLf &
                "            T.[Teacher(s)] AS [vwLesson.Teacher_s_], " & vbCrLf &
                "            T.FirstLessonTime AS vwLesson_FirstLessonTime, " & vbCrLf &
                "            T.FirstLessonDay AS vwLesson_FirstLessonDay, " & vbCrLf &
                "            T.FirstLessonDayDsc AS vwLesson_FirstLessonDayDsc, " & vbCrLf &
                "            T.Duration AS vwLesson_Duration, " & vbCrLf &
                "            T.NoOfSessions AS vwLesson_NoOfSessions, " & vbCrLf &
                "            T.ProvisionPeriodFromDate AS vwLesson_ProvisionPeriodFromDate, " & vbCrLf &
                "            T.ProvisionPeriodToDate AS vwLesson_ProvisionPeriodToDate, " & vbCrLf &
                "            T.ProvisionPeriodType AS vwLesson_ProvisionPeriodType, " & vbCrLf &
                "            T.ActivityDsc AS vwLesson_ActivityDsc, " & vbCrLf &
                "            T.ActivityGroup AS vwLesson_ActivityGroup, " & vbCrLf &
                "            T.ActivityGroupDsc AS vwLesson_ActivityGroupDsc, " & vbCrLf &
                "            T.ActivityClassificationDsc AS vwLesson_ActivityClassificationDsc, " & vbCrLf &
                "            T.ActivityClassification AS vwLesson_ActivityClassification, " & vbCrLf &
                "            T.VenueRoomDsc AS vwLesson_VenueRoomDsc, " & vbCrLf &
                "            T.ActivityType AS vwLesson_ActivityType, " & vbCrLf &
                "            T.ProvisionStatus AS vwLesson_ProvisionStatus, " & vbCrLf &
                "            T.FirstSession AS vwLesson_FirstSession, " & vbCrLf &
                "            T.FirstSessionDateTime AS vwLesson_FirstSessionDateTime, " & vbCrLf &
                "            T.FirstSessionDuration AS vwLesson_FirstSessionDuration, " & vbCrLf &
                "            T.ActivityPlanNotes AS vwLesson_ActivityPlanNotes, " & vbCrLf &
                "            T.ProvisionPupilCount AS vwLesson_ProvisionPupilCount, " & vbCrLf &
                "            T.ContractType AS vwLesson_ContractType, " & vbCrLf &
                "            T.CourseDsc AS vwLesson_CourseDsc, " & vbCrLf &
                "            T.CourseShortDsc AS vwLesson_CourseShortDsc, " & vbCrLf &
                "            T.ModuleDsc AS vwLesson_ModuleDsc, " & vbCrLf &
                "            T.ModuleShortDsc AS vwLesson_ModuleShortDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwLessons AS T" & vbCrLf &
                "    ) AS T1")
            viewEntry = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwLessons", stringBuilder.ToString())
            Return viewEntry
        End Function

        Private Function GetView556() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwMainContacts", vbCrLf &
                "    SELECT VALUE -- Constructing vwMainContacts" & vbCrLf &
                "        [Models.Store.vwMainContacts](T1.vwMainContacts_Title, T1.vwMainContacts_FirstName, T1.vwMainContacts_LastName, T1.vwMainContacts_JobRoleDsc, T1.vwMainContacts_ContactEmail, T1.vwMainContacts_ContactLandLine, T1.vwMainContacts_ContactMobile, T1.vwMainContacts_AccountName, T1.vwMainContacts_AccountContactID, T1.vwMainContacts_AddressLine1, T1.vwMainContacts_AddressLine2, T1.vwMainContacts_Town, T1.vwMainContacts_County, T1.vwMainContacts_PostCode, T1.vwMainContacts_BusinessTypeDsc, T1.vwMainContacts_Customer, T1.vwMainContacts_AccountEmail, T1.vwMainContacts_AccountLandLine)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Title AS vwMainContacts_Title, " & vbCrLf &
                "            T.FirstName AS vwMainContacts_FirstName, " & vbCrLf &
                "            T.LastName AS vwMainContacts_LastName, " & vbCrLf &
                "            T.JobRoleDsc AS vwMainContacts_JobRoleDsc, " & vbCrLf &
                "            T.ContactEmail AS vwMainContacts_ContactEmail, " & vbCrLf &
                "            T.ContactLandLine AS vwMainContacts_ContactLandLine, " & vbCrLf &
                "            T.ContactMobile AS vwMainContacts_ContactMobile, " & vbCrLf &
                "            T.AccountName AS vwMainContacts_AccountName, " & vbCrLf &
                "            T.AccountContactID AS vwMainContacts_AccountContactID, " & vbCrLf &
                "            T.AddressLine1 AS vwMainContacts_AddressLine1, " & vbCrLf &
                "            T.AddressLine2 AS vwMainContacts_AddressLine2, " & vbCrLf &
                "            T.Town AS vwMainContacts_Town, " & vbCrLf &
                "            T.County AS vwMainContacts_County, " & vbCrLf &
                "            T.PostCode AS vwMainContacts_PostCode, " & vbCrLf &
                "            T.BusinessTypeDsc AS vwMainContacts_BusinessTypeDsc, " & vbCrLf &
                "            T.Customer AS vwMainContacts_Customer, " & vbCrLf &
                "            T.AccountEmail AS vwMainContacts_AccountEmail, " & vbCrLf &
                "            T.AccountLandLine AS vwMainContacts_AccountLandLine, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwMainContacts AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        Private Function GetView557() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwMainContacts", vbCrLf &
                "    SELECT VALUE -- Constructing vwMainContacts" & vbCrLf &
                "        [Models.vwMainContact](T1.vwMainContact_Title, T1.vwMainContact_FirstName, T1.vwMainContact_LastName, T1.vwMainContact_JobRoleDsc, T1.vwMainContact_ContactEmail, T1.vwMainContact_ContactLandLine, T1.vwMainContact_ContactMobile, T1.vwMainContact_AccountName, T1.vwMainContact_AccountContactID, T1.vwMainContact_AddressLine1, T1.vwMainContact_AddressLine2, T1.vwMainContact_Town, T1.vwMainContact_County, T1.vwMainContact_PostCode, T1.vwMainContact_BusinessTypeDsc, T1.vwMainContact_Customer, T1.vwMainContact_AccountEmail, T1.vwMainContact_AccountLandLine)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Title AS vwMainContact_Title, " & vbCrLf &
                "            T.FirstName AS vwMainContact_FirstName, " & vbCrLf &
                "            T.LastName AS vwMainContact_LastName, " & vbCrLf &
                "            T.JobRoleDsc AS vwMainContact_JobRoleDsc, " & vbCrLf &
                "            T.ContactEmail AS vwMainContact_ContactEmail, " & vbCrLf &
                "            T.ContactLandLine AS vwMainContact_ContactLandLine, " & vbCrLf &
                "            T.ContactMobile AS vwMainContact_ContactMobile, " & vbCrLf &
                "            T.AccountName AS vwMainContact_AccountName, " & vbCrLf &
                "            T.AccountContactID AS vwMainContact_AccountContactID, " & vbCrLf &
                "            T.AddressLine1 AS vwMainContact_AddressLine1, " & vbCrLf &
                "            T.AddressLine2 AS vwMainContact_AddressLine2, " & vbCrLf &
                "            T.Town AS vwMainContact_Town, " & vbCrLf &
                "            T.County AS vwMainContact_County, " & vbCrLf &
                "            T.PostCode AS vwMainContact_PostCode, " & vbCrLf &
                "            T.BusinessTypeDsc AS vwMainContact_BusinessTypeDsc, " & vbCrLf &
                "            T.Customer AS vwMainContact_Customer, " & vbCrLf &
                "            T.AccountEmail AS vwMainContact_AccountEmail, " & vbCrLf &
                "            T.AccountLandLine AS vwMainContact_AccountLandLine, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwMainContacts AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        Private Function GetView558() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwNotes", vbCrLf &
                "    SELECT VALUE -- Constructing vwNotes" & vbCrLf &
                "        [Models.Store.vwNotes](T1.vwNotes_ContactID, T1.vwNotes_Notes)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ContactID AS vwNotes_ContactID, " & vbCrLf &
                "            T.Notes AS vwNotes_Notes, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwNotes AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        Private Function GetView559() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwNotes", vbCrLf &
                "    SELECT VALUE -- Constructing vwNotes" & vbCrLf &
                "        [Models.vwNote](T1.vwNote_ContactID, T1.vwNote_Notes)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ContactID AS vwNote_ContactID, " & vbCrLf &
                "            T.Notes AS vwNote_Notes, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwNotes AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        Private Function GetView560() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewEntry As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim stringBuilder As New System.Text.StringBuilder(3367)
            stringBuilder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwOpportunities" & vbCrLf &
                "        [Models.Store.vwOpportunities](T1.vwOpportunities_Opportunity, T1.vwOpportunities_OpportunityDsc, T1.vwOpportunities_CreateDate, T1.vwOpportunities_ExpectedCloseDate, T1.vwOpportunities_CloseDate, T1.vwOpportunities_Pipeline, T1.vwOpportunities_Status, T1.vwOpportunities_StatusDsc, T1.vwOpportunities_OpportunityDiscountPercentage, T1.vwOpportunities_OpportunityLine, T1.vwOpportunities_Narrative, T1.vwOpportunities_UnitPrice, T1.vwOpportunities_LineDiscountPercentage, T1.vwOpportunities_DiscountValue, T1.vwOpportunities_Quantity, T1.vwOpportunities_ProductDsc, T1.vwOpportunities_AccountName, T1.vwOpportunities_AccountAddressLine1, T1.vwOpportunities_AccountAddressLine2, T1.vwOpportunities_AccountTown, T1.vwOpportunities_AccountCounty, T1.vwOpportunities_AccountPostCode, T1.vwOpportunities_AccountLandline1, T1.vwOpportunities_AccountEmail, T1.vwOpportunities_UserFirstName, T1.vwOpportunities_UserLastName, T1.vwOpportunities_ContactFirstName, T1.vwOpportunities_ContactTitle, T1.vwOpportunities_ContactLastName, T1.vwOpportunities_ContactEmail, T1.vwOpportunities_ContactLandline1, T1.vwOpportunities_ContactMobile1)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Opportunity AS vwOpportunities_Opportunity, " & vbCrLf &
                "            T.OpportunityDsc AS vwOpportunities_OpportunityDsc, " & vbCrLf &
                "            T.CreateDate AS vwOpportunities_CreateDate, " & vbCrLf &
                "            T.ExpectedCloseDate AS vwOpportunities_ExpectedCloseDate, " & vbCrLf &
                "            T.CloseDate AS vwOpportunities_CloseDate, " & vbCrLf &
                "            T.Pipeline AS vwOpportunities_Pipeline, " & vbCrLf &
                "            T.Status AS vwOpportunities_Status, " & vbCrLf &
                "            T.StatusDsc AS vwOpportunities_StatusDsc, " & vbCrLf &
                "            T.OpportunityDiscountPercentage AS vwOpportunities_OpportunityDiscountPercentage, " & vbCrLf &
                "            T.OpportunityLine AS vwOpportunities_OpportunityLine, " & vbCrLf &
                "            T.Narrative AS vwOpportunities_Narrative, " & vbCrLf &
                "            T.UnitPrice AS vwOpportunities_UnitPrice, " & vbCrLf &
                "            T.LineDiscountPercentage AS vwOpportunities_LineDiscountPercentage, " & vbCrLf &
                "            T.DiscountValue AS vwOpportunities_DiscountValue, " & vbCrLf &
                "            T.Quantity AS vwOpportunities_Quantity, " & vbCrLf &
                "            T.ProductDsc AS vwOpportunities_ProductDsc, " & vbCrLf &
                "            T.AccountName AS vwOpportunities_AccountName, " & vbCrLf &
                "            T.AccountAddressLine1 AS vwOpportunities_AccountAddressLine1, " & vbCrLf &
                "            T.AccountAddressLine2 AS vwOpportunities_AccountAddressLine2, " & vbCrLf &
                "            T.AccountTown AS vwOpportunities_AccountTown, " & vbCrLf &
                "            T.AccountCounty AS vwOpportunities_AccountCounty, " & vbCrLf &
                "            T.AccountPostCode AS vwOpportunities_AccountPostCode, " & vbCrLf &
                "            T.AccountLandline1 AS vwOpportunities_AccountLandline1, " & vbCrLf &
                "            T.AccountEmail AS vwOpportunities_AccountEmail, " & vbCrLf &
                "            T.UserFirstName AS vwOpportunities_UserFirstName, " & vbCrLf &
                "            T.UserLastName AS vwOpportunities_UserLastName, " & vbCrLf &
                "            T.ContactFirstName AS vwOpportunities_ContactFirstName, " & vbCrLf &
                "            T.ContactTitle AS vwOpportunities_ContactTitle, " & vbCrLf &
                "            T.ContactLastName AS vwOpportunities_ContactLastName, " & vbCrLf &
                "            T.ContactEmail AS vwOpportunities_ContactEmail, " & vbCrLf &
                "            T.ContactLandline1 AS vwOpportunities_ContactLandline1, " & vbCrLf &
                "            T.ContactMobile1 AS vwOpportunities_ContactMobile1, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwOpportunities AS T" & vbCrLf &
                "    ) AS T1")
            viewEntry = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwOpportunities", stringBuilder.ToString())
            Return viewEntry
        End Function

        Private Function GetView561() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewEntry As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim stringBuilder As New System.Text.StringBuilder(3243)
            stringBuilder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwOpportunities" & vbCrLf &
                "        [Models.vwOpportunity](T1.vwOpportunity_Opportunity, T1.vwOpportunity_OpportunityDsc, T1.vwOpportunity_CreateDate, T1.vwOpportunity_ExpectedCloseDate, T1.vwOpportunity_CloseDate, T1.vwOpportunity_Pipeline, T1.vwOpportunity_Status, T1.vwOpportunity_StatusDsc, T1.vwOpportunity_OpportunityDiscountPercentage, T1.vwOpportunity_OpportunityLine, T1.vwOpportunity_Narrative, T1.vwOpportunity_UnitPrice, T1.vwOpportunity_LineDiscountPercentage, T1.vwOpportunity_DiscountValue, T1.vwOpportunity_Quantity, T1.vwOpportunity_ProductDsc, T1.vwOpportunity_AccountName, T1.vwOpportunity_AccountAddressLine1, T1.vwOpportunity_AccountAddressLine2, T1.vwOpportunity_AccountTown, T1.vwOpportunity_AccountCounty, T1.vwOpportunity_AccountPostCode, T1.vwOpportunity_AccountLandline1, T1.vwOpportunity_AccountEmail, T1.vwOpportunity_UserFirstName, T1.vwOpportunity_UserLastName, T1.vwOpportunity_ContactFirstName, T1.vwOpportunity_ContactTitle, T1.vwOpportunity_ContactLastName, T1.vwOpportunity_ContactEmail, T1.vwOpportunity_ContactLandline1, T1.vwOpportunity_ContactMobile1)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Opportunity AS vwOpportunity_Opportunity, " & vbCrLf &
                "            T.OpportunityDsc AS vwOpportunity_OpportunityDsc, " & vbCrLf &
                "            T.CreateDate AS vwOpportunity_CreateDate, " & vbCrLf &
                "            T.ExpectedCloseDate AS vwOpportunity_ExpectedCloseDate, " & vbCrLf &
                "            T.CloseDate AS vwOpportunity_CloseDate, " & vbCrLf &
                "            T.Pipeline AS vwOpportunity_Pipeline, " & vbCrLf &
                "            T.Status AS vwOpportunity_Status, " & vbCrLf &
                "            T.StatusDsc AS vwOpportunity_StatusDsc, " & vbCrLf &
                "            T.OpportunityDiscountPercentage AS vwOpportunity_OpportunityDiscountPercentage, " & vbCrLf &
                "            T.OpportunityLine AS vwOpportunity_OpportunityLine, " & vbCrLf &
                "            T.Narrative AS vwOpportunity_Narrative, " & vbCrLf &
                "            T.UnitPrice AS vwOpportunity_UnitPrice, " & vbCrLf &
                "            T.LineDiscountPercentage AS vwOpportunity_LineDiscountPercentage, " & vbCrLf &
                "            T.DiscountValue AS vwOpportunity_DiscountValue, " & vbCrLf &
                "            T.Quantity AS vwOpportunity_Quantity, " & vbCrLf &
                "            T.ProductDsc AS vwOpportunity_ProductDsc, " & vbCrLf &
                "            T.AccountName AS vwOpportunity_AccountName, " & vbCrLf &
                "            T.AccountAddressLine1 AS vwOpportunity_AccountAddressLine1, " & vbCrLf &
                "            T.AccountAddressLine2 AS vwOpportunity_AccountAddressLine2, " & vbCrLf &
                "            T.AccountTown AS vwOpportunity_AccountTown, " & vbCrLf &
                "            T.AccountCounty AS vwOpportunity_AccountCounty, " & vbCrLf &
                "            T.AccountPostCode AS vwOpportunity_AccountPostCode, " & vbCrLf &
                "            T.AccountLandline1 AS vwOpportunity_AccountLandline1, " & vbCrLf &
                "            T.AccountEmail AS vwOpportunity_AccountEmail, " & vbCrLf &
                "            T.UserFirstName AS vwOpportunity_UserFirstName, " & vbCrLf &
                "            T.UserLastName AS vwOpportunity_UserLastName, " & vbCrLf &
                "            T.ContactFirstName AS vwOpportunity_ContactFirstName, " & vbCrLf &
                "            T.ContactTitle AS vwOpportunity_ContactTitle, " & vbCrLf &
                "            T.ContactLastName AS vwOpportunity_ContactLastName, " & vbCrLf &
                "            T.ContactEmail AS vwOpportunity_ContactEmail, " & vbCrLf &
                "            T.ContactLandline1 AS vwOpportunity_ContactLandline1, " & vbCrLf &
                "            T.ContactMobile1 AS vwOpportunity_ContactMobile1, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwOpportunities AS T" & vbCrLf &
                "    ) AS T1")
            viewEntry = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwOpportunities", stringBuilder.ToString())
            Return viewEntry
        End Function
    End Class

End Namespace
