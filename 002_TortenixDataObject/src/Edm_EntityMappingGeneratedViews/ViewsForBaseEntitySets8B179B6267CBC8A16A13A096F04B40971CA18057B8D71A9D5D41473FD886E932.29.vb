' Supplies two Entity SQL mapping views for an Entity Framework EntityViewContainer. Each view is
' returned as a pair: the full name of an entity set, and the view text that defines that set.
' GetView593 turns rows from the store set ModelsStoreContainer.vwPupilLessons into
' Models.vwPupilLesson objects for the conceptual set Entities.vwPupilLessons, which is the query
' direction. GetView594 runs the other way, turning the conceptual set Entities.vwSchools into
' Models.Store.vwSchool rows keyed by the store set ModelsStoreContainer.vwSchool. Both functions
' allocate a StringBuilder, append fixed text and wrap the result in a KeyValuePair; they share no
' state, so call order does not matter and every call builds a fresh string.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Builds the query view for Entities.vwPupilLessons. The outer SELECT VALUE calls the
        ''' Models.vwPupilLesson type constructor with the inner projection's columns as its
        ''' arguments. Entity SQL binds constructor arguments by position, so the argument order
        ''' must follow that type's property order. A column added to this view therefore needs an
        ''' entry both in the inner SELECT and at the matching place in the argument list.
        ''' </summary>
        Private Function GetView593() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewText As System.Text.StringBuilder
			' The value 9491 only sets the builder's initial capacity. If the appended text turns
			' out longer, the builder grows by itself, so editing the view text never requires
			' changing this number for correctness.
			viewText = New System.Text.StringBuilder(9491)
            ' The literal opens with a line break and keeps its indentation. Entity SQL ignores
            ' whitespace and the -- line comment, so the layout carries no meaning. The split into
            ' two Append calls at the type name's closing bracket only changes how the string is
            ' assembled; the final text is the same as one longer literal.
            viewText.Append("
    SELECT VALUE -- Constructing vwPupilLessons
        [Models.vwPupilLesson")
            ' Each "& _" joins constant pieces into one literal, even where the break falls inside
            ' an identifier: "T1.vwPupilLesson_V" & "enueContactID" yields
            ' T1.vwPupilLesson_VenueContactID. The inner query aliases every store column T.X as
            ' vwPupilLesson_X, and the outer list reads those aliases from T1, so each name must
            ' be spelled identically in both places; PrevYearsInTutiion and NQEQUIV are used
            ' exactly as they appear in the store view. The constant column _from0 is always True
            ' and is never passed to the constructor.
            viewText.Append("](T1.vwPupilLesson_PupilID, T1.vwPupilLesson_VenueName, T1.vwPupilLesson_V"& _ 
                    "enueContactID, T1.vwPupilLesson_VenueContactCategory, T1.vwPupilLesson_VenueArea, T"& _ 
                    "1.vwPupilLesson_VenueDepartment, T1.vwPupilLesson_ActivityPlan, T1.vwPupilLesson_Ac"& _ 
                    "tivityPlanDsc, T1.vwPupilLesson_Activity, T1.vwPupilLesson_ActivityDsc, T1.vwPupilLe"& _ 
                    "sson_ActivityGroupDsc, T1.vwPupilLesson_ActivityClassificationDsc, T1.vwPupilLesson_"& _ 
                    "ActivityType, T1.vwPupilLesson_ActivityTypeDsc, T1.vwPupilLesson_CourseId, T1.vwPupi"& _ 
                    "lLesson_CourseDsc, T1.vwPupilLesson_CourseShortDsc, T1.vwPupilLesson_CourseModuleId,"& _ 
                    " T1.vwPupilLesson_ModuleDsc, T1.vwPupilLesson_ModuleShortDsc, T1.vwPupilLesson_PrevY"& _ 
                    "earsInTutiion, T1.vwPupilLesson_PupilTuitionID, T1.vwPupilLesson_TuitionStartDate, T"& _ 
                    "1.vwPupilLesson_TuitionFinishDate, T1.vwPupilLesson_PupilTuitionDetail, T1.vwPupilLe"& _ 
                    "sson_TuitionDetailStartDate, T1.vwPupilLesson_TuitionDetailEndDate, T1.vwPupilLesson"& _ 
                    "_TransferredFrom, T1.vwPupilLesson_TransferredTo, T1.vwPupilLesson_TransferredOutDa"& _ 
                    "te, T1.vwPupilLesson_LeaveReason, T1.vwPupilLesson_CoachRoute, T1.vwPupilLesson_Coa"& _ 
                    "chRouteDsc, T1.vwPupilLesson_CoachRouteStop, T1.vwPupilLesson_CoachRouteStopDsc, T1."& _ 
                    "vwPupilLesson_CoachRouteStopNo, T1.vwPupilLesson_CoachRouteDepartTime, T1.vwPupilLes"& _ 
                    "son_CoachRouteReturnTime, T1.vwPupilLesson_BillingType, T1.vwPupilLesson_ProvisionTy"& _ 
                    "pe, T1.vwPupilLesson_PupilProvision, T1.vwPupilLesson_Provision, T1.vwPupilLesson_Pr"& _ 
                    "ovisionPeriod, T1.vwPupilLesson_ProvisionPeriodDsc, T1.vwPupilLesson_ProvisionPeriodY"& _ 
                    "ear, T1.vwPupilLesson_ProvisionPeriodNo, T1.vwPupilLesson_ProvisionStartDate, T1.vwPu"& _ 
                    "pilLesson_ProvisionEndDate, T1.vwPupilLesson_Teachers, T1.vwPupilLesson_LessonType, "& _ 
                    "T1.vwPupilLesson_LessonTypeDsc, T1.vwPupilLesson_FirstLessonDayDsc, T1.vwPupilLesson"& _ 
                    "_FirstLessonDay, T1.vwPupilLesson_PupilStartTime, T1.vwPupilLesson_TeachingGroup, T1"& _ 
                    ".vwPupilLesson_PupilOffset, T1.vwPupilLesson_PupilDuration, T1.vwPupilLesson_Subject"& _ 
                    "Dsc, T1.vwPupilLesson_Subject, T1.vwPupilLesson_RemissionDsc, T1.vwPupilLesson_Subsi"& _ 
                    "dyDsc, T1.vwPupilLesson_CourseStartGrade, T1.vwPupilLesson_AssessmentCode, T1.vwPupi"& _ 
                    "lLesson_AssessmentValue, T1.vwPupilLesson_NQEQUIV, T1.vwPupilLesson_TuitionNotes, T1"& _ 
                    ".vwPupilLesson_ActivityRateDsc, T1.vwPupilLesson_ActivityRateShortDsc, T1.vwPupilLes"& _ 
                    "son_Debtor, T1.vwPupilLesson_AccountNo, T1.vwPupilLesson_DebtorName, T1.vwPupilLesso"& _ 
                    "n_DebtorAddressLine1, T1.vwPupilLesson_DebtorAddressLine2, T1.vwPupilLesson_DebtorTo"& _ 
                    "wn, T1.vwPupilLesson_DebtorCounty, T1.vwPupilLesson_DebtorPostCode, T1.vwPupilLesson"& _ 
                    "_DebtorLandLine1, T1.vwPupilLesson_DebtorMobile1, T1.vwPupilLesson_DebtorEmail, T1.v"& _ 
                    "wPupilLesson_InvoiceTransID, T1.vwPupilLesson_InvoiceTransNo, T1.vwPupilLesson_Pupil"& _ 
                    "BillingPeriod, T1.vwPupilLesson_BillingPeriodDsc, T1.vwPupilLesson_BillingPeriod, T1."& _ 
                    "vwPupilLesson_BillingPeriodYear, T1.vwPupilLesson_BillingPeriodNo, T1.vwPupilLesson_"& _ 
                    "BillingFromDate, T1.vwPupilLesson_BillingToDate, T1.vwPupilLesson_RequiresAudition, "& _ 
                    "T1.vwPupilLesson_UnaccompaniedLeaver, T1.vwPupilLesson_SuspensionStarts, T1.vwPupilL"& _ 
                    "esson_SuspensionEnds, T1.vwPupilLesson_RecordCount, T1.vwPupilLesson_HireID, T1.vwPu"& _ 
                    "pilLesson_SubsidyInvoiceTransID, T1.vwPupilLesson_ContractType)
    FROM (
        SELECT 
            T.PupilID AS vwPupilLesson_PupilID, 
            T.VenueName AS vwPupilLesson_VenueName, 
            T.VenueContactID AS vwPupilLesson_VenueContactID, 
            T.VenueContactCategory AS vwPupilLesson_VenueContactCategory, 
            T.VenueArea AS vwPupilLesson_VenueArea, 
            T.VenueDepartment AS vwPupilLesson_VenueDepartment, 
            T.ActivityPlan AS vwPupilLesson_ActivityPlan, 
            T.ActivityPlanDsc AS vwPupilLesson_ActivityPlanDsc, 
            T.Activity AS vwPupilLesson_Activity, 
            T.ActivityDsc AS vwPupilLesson_ActivityDsc, 
            T.ActivityGroupDsc AS vwPupilLesson_ActivityGroupDsc, 
            T.ActivityClassificationDsc AS vwPupilLesson_ActivityClassificationDsc, 
            T.ActivityType AS vwPupilLesson_ActivityType, 
            T.ActivityTypeDsc AS vwPupilLesson_ActivityTypeDsc, 
            T.CourseId AS vwPupilLesson_CourseId, 
            T.CourseDsc AS vwPupilLesson_CourseDsc, 
            T.CourseShortDsc AS vwPupilLesson_CourseShortDsc, 
            T.CourseModuleId AS vwPupilLesson_CourseModuleId, 
            T.ModuleDsc AS vwPupilLesson_ModuleDsc, 
            T.ModuleShortDsc AS vwPupilLesson_ModuleShortDsc, 
            T.PrevYearsInTutiion AS vwPupilLesson_PrevYearsInTutiion, 
            T.PupilTuitionID AS vwPupilLesson_PupilTuitionID, 
            T.TuitionStartDate AS vwPupilLesson_TuitionStartDate, 
            T.TuitionFinishDate AS vwPupilLesson_TuitionFinishDate, 
            T.PupilTuitionDetail AS vwPupilLesson_PupilTuitionDetail, 
            T.TuitionDetailStartDate AS vwPupilLesson_TuitionDetailStartDate, 
            T.TuitionDetailEndDate AS vwPupilLesson_TuitionDetailEndDate, 
            T.TransferredFrom AS vwPupilLesson_TransferredFrom, 
            T.TransferredTo AS vwPupilLesson_TransferredTo, 
            T.TransferredOutDate AS vwPupilLesson_TransferredOutDate, 
            T.LeaveReason AS vwPupilLesson_LeaveReason, 
            T.CoachRoute AS vwPupilLesson_CoachRoute, 
            T.CoachRouteDsc AS vwPupilLesson_CoachRouteDsc, 
            T.CoachRouteStop AS vwPupilLesson_CoachRouteStop, 
            T.CoachRouteStopDsc AS vwPupilLesson_CoachRouteStopDsc, 
            T.CoachRouteStopNo AS vwPupilLesson_CoachRouteStopNo, 
            T.CoachRouteDepartTime AS vwPupilLesson_CoachRouteDepartTime, 
            T.CoachRouteReturnTime AS vwPupilLesson_CoachRouteReturnTime, 
            T.BillingType AS vwPupilLesson_BillingType, 
            T.ProvisionType AS vwPupilLesson_ProvisionType, 
            T.PupilProvision AS vwPupilLesson_PupilProvision, 
            T.Provision AS vwPupilLesson_Provision, 
            T.ProvisionPeriod AS vwPupilLesson_ProvisionPeriod, 
            T.ProvisionPeriodDsc AS vwPupilLesson_ProvisionPeriodDsc, 
            T.ProvisionPeriodYear AS vwPupilLesson_ProvisionPeriodYear, 
            T.ProvisionPeriodNo AS vwPupilLesson_ProvisionPeriodNo, 
            T.ProvisionStartDate AS vwPupilLesson_ProvisionStartDate, 
            T.ProvisionEndDate AS vwPupilLesson_ProvisionEndDate, 
            T.Teachers AS vwPupilLesson_Teachers, 
            T.LessonType AS vwPupilLesson_LessonType, 
            T.LessonTypeDsc AS vwPupilLesson_LessonTypeDsc, 
            T.FirstLessonDayDsc AS vwPupilLesson_FirstLessonDayDsc, 
            T.FirstLessonDay AS vwPupilLesson_FirstLessonDay, 
            T.PupilStartTime AS vwPupilLesson_PupilStartTime, 
            T.TeachingGroup AS vwPupilLesson_TeachingGroup, 
            T.PupilOffset AS vwPupilLesson_PupilOffset, 
            T.PupilDuration AS vwPupilLesson_PupilDuration, 
            T.SubjectDsc AS vwPupilLesson_SubjectDsc, 
            T.Subject AS vwPupilLesson_Subject, 
            T.RemissionDsc AS vwPupilLesson_RemissionDsc, 
            T.SubsidyDsc AS vwPupilLesson_SubsidyDsc, 
            T.CourseStartGrade AS vwPupilLesson_CourseStartGrade, 
            T.AssessmentCode AS vwPupilLesson_AssessmentCode, 
            T.AssessmentValue AS vwPupilLesson_AssessmentValue, 
            T.NQEQUIV AS vwPupilLesson_NQEQUIV, 
            T.TuitionNotes AS vwPupilLesson_TuitionNotes, 
            T.ActivityRateDsc AS vwPupilLesson_ActivityRateDsc, 
            T.ActivityRateShortDsc AS vwPupilLesson_ActivityRateShortDsc, 
            T.Debtor AS vwPupilLesson_Debtor, 
            T.AccountNo AS vwPupilLesson_AccountNo, 
            T.DebtorName AS vwPupilLesson_DebtorName, 
            T.DebtorAddressLine1 AS vwPupilLesson_DebtorAddressLine1, 
            T.DebtorAddressLine2 AS vwPupilLesson_DebtorAddressLine2, 
            T.DebtorTown AS vwPupilLesson_DebtorTown, 
            T.DebtorCounty AS vwPupilLesson_DebtorCounty, 
            T.DebtorPostCode AS vwPupilLesson_DebtorPostCode, 
            T.DebtorLandLine1 AS vwPupilLesson_DebtorLandLine1, 
            T.DebtorMobile1 AS vwPupilLesson_DebtorMobile1, 
            T.DebtorEmail AS vwPupilLesson_DebtorEmail, 
            T.InvoiceTransID AS vwPupilLesson_InvoiceTransID, 
            T.InvoiceTransNo AS vwPupilLesson_InvoiceTransNo, 
            T.PupilBillingPeriod AS vwPupilLesson_PupilBillingPeriod, 
            T.BillingPeriodDsc AS vwPupilLesson_BillingPeriodDsc, 
            T.BillingPeriod AS vwPupilLesson_BillingPeriod, 
            T.BillingPeriodYear AS vwPupilLesson_BillingPeriodYear, 
            T.BillingPeriodNo AS vwPupilLesson_BillingPeriodNo, 
            T.BillingFromDate AS vwPupilLesson_BillingFromDate, 
            T.BillingToDate AS vwPupilLesson_BillingToDate, 
            T.RequiresAudition AS vwPupilLesson_RequiresAudition, 
            T.UnaccompaniedLeaver AS vwPupilLesson_UnaccompaniedLeaver, 
            T.SuspensionStarts AS vwPupilLesson_SuspensionStarts, 
            T.SuspensionEnds AS vwPupilLesson_SuspensionEnds, 
            T.RecordCount AS vwPupilLesson_RecordCount, 
            T.HireID AS vwPupilLesson_HireID, 
            T.SubsidyInvoiceTransID AS vwPupilLesson_SubsidyInvoiceTransID, 
            T.ContractType AS vwPupilLesson_ContractType, 
            True AS _from0
        FROM ModelsStoreContainer.vwPupilLessons AS T
    ) AS T1")
			' The pair's key, not the text, tells the container which set this view defines: here
			' the conceptual set Entities.vwPupilLessons, while the FROM clause reads the store
			' set. The key must match the set's full name exactly. Assigning to the function name
			' sets the return value, and viewText.ToString produces an independent string, so the
			' builder is not referenced after return.
			GetView593 = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwPupilLessons", viewText.ToString)
        End Function
        
        ''' <summary>
        ''' Builds the view for the store set ModelsStoreContainer.vwSchool from the conceptual set
        ''' Entities.vwSchools, the reverse of GetView593's direction. It constructs
        ''' Models.Store.vwSchool rows, whose constructor arguments are bound by position just as in
        ''' GetView593. Their order must therefore follow that store type's columns, and any column
        ''' added here must also appear in the inner projection under the vwSchool_ prefix.
        ''' </summary>
        Private Function GetView594() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim viewText As System.Text.StringBuilder
			' As in GetView593, 5062 is only a starting capacity; a longer text still builds
			' correctly because the builder expands as needed.
			viewText = New System.Text.StringBuilder(5062)
            ' The inner SELECT copies each listed property of Entities.vwSchools under a vwSchool_
            ' prefix and adds the constant column _from0, which the outer constructor does not
            ' consume. The three contact groups, Primary, Secondary and Third, repeat the same
            ' field pattern, so renaming a field means editing each group in both the argument
            ' list and the projection. Line breaks inside identifiers, such as "vwSchool_Billin" &
            ' "gMethod", join into one name, as in GetView593.
            viewText.Append("
    SELECT VALUE -- Constructing vwSchool
        [Models.Store.vwSchool](T1.vwSchool_DFENumber, T1.vwSchool_FinancialCode, T1.vwSchool_Billin"& _ 
                    "gMethod, T1.vwSchool_PupilCount, T1.vwSchool_ContactName, T1.vwSchool_Email, T1.vwSc"& _ 
                    "hool_WebSiteURL, T1.vwSchool_LandLine1, T1.vwSchool_LandLine2, T1.vwSchool_Mobile1, "& _ 
                    "T1.vwSchool_Mobile2, T1.vwSchool_FaxNo, T1.vwSchool_AddressLine1, T1.vwSchool_Addres"& _ 
                    "sLine2, T1.vwSchool_Town, T1.vwSchool_County, T1.vwSchool_PostCode, T1.vwSchool_Coun"& _ 
                    "try, T1.vwSchool_CreatedDate, T1.vwSchool_AreaDsc, T1.vwSchool_DepartmentDsc, T1.vwS"& _ 
                    "chool_SchoolTypeDsc, T1.vwSchool_FundingDsc, T1.vwSchool_AllocatedHours, T1.vwSchool"& _ 
                    "_PrimaryContactDsc, T1.vwSchool_PrimaryContactID, T1.vwSchool_PrimaryContactTitle, T"& _ 
                    "1.vwSchool_PrimaryContactFirstName, T1.vwSchool_PrimaryContactLastName, T1.vwSchool_"& _ 
                    "PrimaryContactEmail, T1.vwSchool_PrimaryContactTelNo, T1.vwSchool_PrimaryContactMobi"& _ 
                    "le, T1.vwSchool_SecondaryContactDsc, T1.vwSchool_SecondaryContactID, T1.vwSchool_Sec"& _ 
                    "ondaryContactTitle, T1.vwSchool_SecondaryContactFirstName, T1.vwSchool_SecondaryCont"& _ 
                    "actLastName, T1.vwSchool_SecondaryContactEmail, T1.vwSchool_SecondaryContactTelNo, T"& _ 
                    "1.vwSchool_SecondaryContactMobile, T1.vwSchool_ThirdContactDsc, T1.vwSchool_ThirdCon"& _ 
                    "tactID, T1.vwSchool_ThirdContactTitle, T1.vwSchool_ThirdContactFirstName, T1.vwSchoo"& _ 
                    "l_ThirdContactLastName, T1.vwSchool_ThirdContactEmail, T1.vwSchool_ThirdContactTelNo"& _ 
                    ", T1.vwSchool_ThirdContactMobile, T1.vwSchool_SchoolID, T1.vwSchool_Area, T1.vwSchoo"& _ 
                    "l_Department, T1.vwSchool_Funding, T1.vwSchool_ProvisionType, T1.vwSchool_SchoolType"& _ 
                    ", T1.vwSchool_SLAAgreedDate, T1.vwSchool_AccountNo, T1.vwSchool_Archive)
    FROM (
        SELECT 
            T.DFENumber AS vwSchool_DFENumber, 
            T.FinancialCode AS vwSchool_FinancialCode, 
            T.BillingMethod AS vwSchool_BillingMethod, 
            T.PupilCount AS vwSchool_PupilCount, 
            T.ContactName AS vwSchool_ContactName, 
            T.Email AS vwSchool_Email, 
            T.WebSiteURL AS vwSchool_WebSiteURL, 
            T.LandLine1 AS vwSchool_LandLine1, 
            T.LandLine2 AS vwSchool_LandLine2, 
            T.Mobile1 AS vwSchool_Mobile1, 
            T.Mobile2 AS vwSchool_Mobile2, 
            T.FaxNo AS vwSchool_FaxNo, 
            T.AddressLine1 AS vwSchool_AddressLine1, 
            T.AddressLine2 AS vwSchool_AddressLine2, 
            T.Town AS vwSchool_Town, 
            T.County AS vwSchool_County, 
            T.PostCode AS vwSchool_PostCode, 
            T.Country AS vwSchool_Country, 
            T.CreatedDate AS vwSchool_CreatedDate, 
            T.AreaDsc AS vwSchool_AreaDsc, 
            T.DepartmentDsc AS vwSchool_DepartmentDsc, 
            T.SchoolTypeDsc AS vwSchool_SchoolTypeDsc, 
            T.FundingDsc AS vwSchool_FundingDsc, 
            T.AllocatedHours AS vwSchool_AllocatedHours, 
            T.PrimaryContactDsc AS vwSchool_PrimaryContactDsc, 
            T.PrimaryContactID AS vwSchool_PrimaryContactID, 
            T.PrimaryContactTitle AS vwSchool_PrimaryContactTitle, 
            T.PrimaryContactFirstName AS vwSchool_PrimaryContactFirstName, 
            T.PrimaryContactLastName AS vwSchool_PrimaryContactLastName, 
            T.PrimaryContactEmail AS vwSchool_PrimaryContactEmail, 
            T.PrimaryContactTelNo AS vwSchool_PrimaryContactTelNo, 
            T.PrimaryContactMobile AS vwSchool_PrimaryContactMobile, 
            T.SecondaryContactDsc AS vwSchool_SecondaryContactDsc, 
            T.SecondaryContactID AS vwSchool_SecondaryContactID, 
            T.SecondaryContactTitle AS vwSchool_SecondaryContactTitle, 
            T.SecondaryContactFirstName AS vwSchool_SecondaryContactFirstName, 
            T.SecondaryContactLastName AS vwSchool_SecondaryContactLastName, 
            T.SecondaryContactEmail AS vwSchool_SecondaryContactEmail, 
            T.SecondaryContactTelNo AS vwSchool_SecondaryContactTelNo, 
            T.SecondaryContactMobile AS vwSchool_SecondaryContactMobile, 
            T.ThirdContactDsc AS vwSchool_ThirdContactDsc, 
            T.ThirdContactID AS vwSchool_ThirdContactID, 
            T.ThirdContactTitle AS vwSchool_ThirdContactTitle, 
            T.ThirdContactFirstName AS vwSchool_ThirdContactFirstName, 
            T.ThirdContactLastName AS vwSchool_ThirdContactLastName, 
            T.ThirdContactEmail AS vwSchool_ThirdContactEmail, 
            T.ThirdContactTelNo AS vwSchool_ThirdContactTelNo, 
            T.ThirdContactMobile AS vwSchool_ThirdContactMobile, 
            T.SchoolID AS vwSchool_SchoolID, 
            T.Area AS vwSchool_Area, 
            T.Department AS vwSchool_Department, 
            T.Funding AS vwSchool_Funding, 
            T.ProvisionType AS vwSchool_ProvisionType, 
            T.SchoolType AS vwSchool_SchoolType, 
            T.SLAAgreedDate AS vwSchool_SLAAgreedDate, 
            T.AccountNo AS vwSchool_AccountNo, 
            T.Archive AS vwSchool_Archive, 
            True AS _from0
        FROM Entities.vwSchools AS T
    ) AS T1")
			' Unlike GetView593, the key here names the store set ModelsStoreContainer.vwSchool
			' rather than a conceptual set, because this text builds store rows from
			' Entities.vwSchools. Swapping the key for the conceptual name would attach the text
			' to the wrong set even though the text itself would be unchanged.
			GetView594 = New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwSchool", viewText.ToString)
        End Function
    End Class
End Namespace
