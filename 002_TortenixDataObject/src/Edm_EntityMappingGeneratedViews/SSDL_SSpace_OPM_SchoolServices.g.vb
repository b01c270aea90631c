Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        Private Function GetView591() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(11972)
            builder.Append(vbCrLf)
            builder.Append("    ")
            builder.Append("SELECT VALUE -- Constructing tblParameterEducations")
            builder.Append(vbCrLf & "        ")
            builder.Append("[Models.tblParameterEducation](T1.tblParameterEducation_ID, T1.tblParamete"+ _ 
                    "rEducation_UseArea, T1.tblParameterEducation_UseFaculty, T1.tblParameterEducatio"+ _ 
                    "n_UseFunding, T1.tblParameterEducation_UseDepartment, T1.tblParameterEducation_U"+ _ 
                    "seAllocHour, T1.tblParameterEducation_UseBreaks, T1.tblParameterEducation_UseTrav"+ _ 
                    "el, T1.tblParameterEducation_UseTravelMileage, T1.tblParameterEducation_UseResour"+ _ 
                    "ceLocation, T1.tblParameterEducation_UseScheduleStatus, T1.tblParameterEducation_"+ _ 
                    "UseSubscriptions, T1.tblParameterEducation_UseEthnicGroups, T1.tblParameterEducat"+ _ 
                    "ion_UseGenres, T1.tblParameterEducation_UsePayscales, T1.tblParameterEducation_Us"+ _ 
                    "eTeacherContracts, T1.tblParameterEducation_UseCoachRoutes, T1.tblParameterEducat"+ _ 
                    "ion_UseActivityClassifications, T1.tblParameterEducation_UseActivityGroups, T1.tb"+ _ 
                    "lParameterEducation_UseSubjects, T1.tblParameterEducation_UseSponsors, T1.tblPara"+ _ 
                    "meterEducation_UseRemissions, T1.tblParameterEducation_UseFinance, T1.tblParamete"+ _ 
                    "rEducation_UseSubsidies, T1.tblParameterEducation_UseResources, T1.tblParameterEd"+ _ 
                    "ucation_UseComplexProvisions, T1.tblParameterEducation_UseMultipleCentres, T1.tbl"+ _ 
                    "ParameterEducation_UseSchools, T1.tblParameterEducation_UseProvisionPupilCount, T"+ _ 
                    "1.tblParameterEducation_UseProvisionMaxSessions, T1.tblParameterEducation_StartAc"+ _ 
                    "ademicYearMonth, T1.tblParameterEducation_AllocHoursText, T1.tblParameterEducatio"+ _ 
                    "n_ConsentDate1Dsc, T1.tblParameterEducation_ConsentDate2Dsc, T1.tblParameterEduca"+ _ 
                    "tion_ConsentDate3Dsc, T1.tblParameterEducation_ConsentDate4Dsc, T1.tblParameterEd"+ _ 
                    "ucation_AllowDuplicatePupilTuition, T1.tblParameterEducation_ExternalPupilDatabas"+ _ 
                    "e, T1.tblParameterEducation_ExternalPupilDSN, T1.tblParameterEducation_ExternalPu"+ _ 
                    "pilUID, T1.tblParameterEducation_ExternalPupilPWD, T1.tblParameterEducation_Extern"+ _ 
                    "alPupilView, T1.tblParameterEducation_ExternalPupilRedirectInternal, T1.tblParamet"+ _ 
                    "erEducation_EPWebService, T1.tblParameterEducation_EPWebServiceURL, T1.tblParamete"+ _ 
                    "rEducation_EPWebServiceUseClass, T1.tblParameterEducation_EPProxyURL, T1.tblParame"+ _ 
                    "terEducation_EPProxyPort, T1.tblParameterEducation_EPProxyUserName, T1.tblParamete"+ _ 
                    "rEducation_EPProxyPassword, T1.tblParameterEducation_ExternalPupilDOBRequired, T1."+ _ 
                    "tblParameterEducation_EPLastName, T1.tblParameterEducation_EPMiddleName, T1.tblPa"+ _ 
                    "rameterEducation_EPFirstName, T1.tblParameterEducation_EPGender, T1.tblParameterE"+ _ 
                    "ducation_EPAddressLine1, T1.tblParameterEducation_EPAddressLine2, T1.tblParameter"+ _ 
                    "Education_EPTown, T1.tblParameterEducation_EPCounty, T1.tblParameterEducation_EPC"+ _ 
                    "ountry, T1.tblParameterEducation_EPPostCode, T1.tblParameterEducation_EPParentTit"+ _ 
                    "le, T1.tblParameterEducation_EPParentFirstName, T1.tblParameterEducation_EPParentM"+ _ 
                    "iddleName, T1.tblParameterEducation_EPParentLastName, T1.tblParameterEducation_EP"+ _ 
                    "ParentHomeTelNo, T1.tblParameterEducation_EPParentBusinessTelNo, T1.tblParameterEd"+ _ 
                    "ucation_EPParentMobileTelNo, T1.tblParameterEducation_EPParentEmailAddress, T1.tbl"+ _ 
                    "ParameterEducation_EPDOB, T1.tblParameterEducation_EPEthnicGroup, T1.tblParameterE"+ _ 
                    "ducation_EPSEN, T1.tblParameterEducation_EPUPN, T1.tblParameterEducation_EPMale, T"+ _ 
                    "1.tblParameterEducation_EPFemale, T1.tblParameterEducation_EPLookedAfterChild, T1."+ _ 
                    "tblParameterEducation_EPFreeSchoolMeals, T1.tblParameterEducation_EPCurrentSchool"+ _ 
                    "DFENo, T1.tblParameterEducation_EPCurrentSchoolStartDate, T1.tblParameterEducation"+ _ 
                    "_UseTeacherAdmissionLetters, T1.tblParameterEducation_UseCourses, T1.tblParameterE"+ _ 
                    "ducation_SchoolPrimaryContactText, T1.tblParameterEducation_SchoolSecondaryContac"+ _ 
                    "tText, T1.tblParameterEducation_LockScheduleAfterBilling, T1.tblParameterEducation"+ _ 
                    "_UseDebtorSummary, T1.tblParameterEducation_DefaultRegisteryKey, T1.tblParameterEd"+ _ 
                    "ucation_HighlightPupilsWithDebtOnSchedule, T1.tblParameterEducation_PropagatePupi"+ _ 
                    "lTimeTableModifications, T1.tblParameterEducation_PupilTuitionGroupDurationIsPerPu"+ _ 
                    "pil, T1.tblParameterEducation_SchoolThirdContactText, T1.tblParameterEducation_Use"+ _ 
                    "WaitingLists, T1.tblParameterEducation_UseApplications, T1.tblParameterEducation_A"+ _ 
                    "ssumeAttendanceAndLessonDelivery, T1.tblParameterEducation_FSMText, T1.tblParamete"+ _ 
                    "rEducation_OrganisationPrimaryContactText, T1.tblParameterEducation_OrganisationSe"+ _ 
                    "condaryContactText, T1.tblParameterEducation_OrganisationThirdContactText, T1.tbl"+ _ 
                    "ParameterEducation_AllowAnyResourceTypeReplace)")
            builder.Append(vbCrLf & "    ")
            builder.Append("FROM ")
            builder.Append("(")
            builder.Append(vbCrLf & "        ")
            builder.Append("SELECT ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ID AS tblParameterEducation_ID, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseArea AS tblParameterEducation_UseArea, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseFaculty AS tblParameterEducation_UseFaculty, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseFunding AS tblParameterEducation_UseFunding, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseDepartment AS tblParameterEducation_UseDepartment, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseAllocHour AS tblParameterEducation_UseAllocHour, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseBreaks AS tblParameterEducation_UseBreaks, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseTravel AS tblParameterEducation_UseTravel, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseTravelMileage AS tblParameterEducation_UseTravelMileage, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseResourceLocation AS tblParameterEducation_UseResourceLocation, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseScheduleStatus AS tblParameterEducation_UseScheduleStatus, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseSubscriptions AS tblParameterEducation_UseSubscriptions, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseEthnicGroups AS tblParameterEducation_UseEthnicGroups, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseGenres AS tblParameterEducation_UseGenres, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UsePayscales AS tblParameterEducation_UsePayscales, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseTeacherContracts AS tblParameterEducation_UseTeacherContracts, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseCoachRoutes AS tblParameterEducation_UseCoachRoutes, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseActivityClassifications AS tblParameterEducation_UseActivityClassif"+ _ 
                    "ications, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseActivityGroups AS tblParameterEducation_UseActivityGroups, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseSubjects AS tblParameterEducation_UseSubjects, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseSponsors AS tblParameterEducation_UseSponsors, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseRemissions AS tblParameterEducation_UseRemissions, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseFinance AS tblParameterEducation_UseFinance, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseSubsidies AS tblParameterEducation_UseSubsidies, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseResources AS tblParameterEducation_UseResources, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseComplexProvisions AS tblParameterEducation_UseComplexProvisions, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseMultipleCentres AS tblParameterEducation_UseMultipleCentres, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseSchools AS tblParameterEducation_UseSchools, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseProvisionPupilCount AS tblParameterEducation_UseProvisionPupilCount"+ _ 
                    ", ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseProvisionMaxSessions AS tblParameterEducation_UseProvisionMaxSessio"+ _ 
                    "ns, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.StartAcademicYearMonth AS tblParameterEducation_StartAcademicYearMont"+ _ 
                    "h, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.AllocHoursText AS tblParameterEducation_AllocHoursText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ConsentDate1Dsc AS tblParameterEducation_ConsentDate1Dsc, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ConsentDate2Dsc AS tblParameterEducation_ConsentDate2Dsc, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ConsentDate3Dsc AS tblParameterEducation_ConsentDate3Dsc, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ConsentDate4Dsc AS tblParameterEducation_ConsentDate4Dsc, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.AllowDuplicatePupilTuition AS tblParameterEducation_AllowDuplicatePup"+ _ 
                    "ilTuition, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilDatabase AS tblParameterEducation_ExternalPupilDatabase,"+ _ 
                    " ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilDSN AS tblParameterEducation_ExternalPupilDSN, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilUID AS tblParameterEducation_ExternalPupilUID, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilPWD AS tblParameterEducation_ExternalPupilPWD, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilView AS tblParameterEducation_ExternalPupilView, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilRedirectInternal AS tblParameterEducation_ExternalPupilR"+ _ 
                    "edirectInternal, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPWebService AS tblParameterEducation_EPWebService, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPWebServiceURL AS tblParameterEducation_EPWebServiceURL, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPWebServiceUseClass AS tblParameterEducation_EPWebServiceUseClass, "+ _ 
                    "")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPProxyURL AS tblParameterEducation_EPProxyURL, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPProxyPort AS tblParameterEducation_EPProxyPort, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPProxyUserName AS tblParameterEducation_EPProxyUserName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPProxyPassword AS tblParameterEducation_EPProxyPassword, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.ExternalPupilDOBRequired AS tblParameterEducation_ExternalPupilDOBRequ"+ _ 
                    "ired, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPLastName AS tblParameterEducation_EPLastName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPMiddleName AS tblParameterEducation_EPMiddleName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPFirstName AS tblParameterEducation_EPFirstName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPGender AS tblParameterEducation_EPGender, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPAddressLine1 AS tblParameterEducation_EPAddressLine1, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPAddressLine2 AS tblParameterEducation_EPAddressLine2, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPTown AS tblParameterEducation_EPTown, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPCounty AS tblParameterEducation_EPCounty, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPCountry AS tblParameterEducation_EPCountry, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPPostCode AS tblParameterEducation_EPPostCode, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentTitle AS tblParameterEducation_EPParentTitle, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentFirstName AS tblParameterEducation_EPParentFirstName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentMiddleName AS tblParameterEducation_EPParentMiddleName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentLastName AS tblParameterEducation_EPParentLastName, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentHomeTelNo AS tblParameterEducation_EPParentHomeTelNo, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentBusinessTelNo AS tblParameterEducation_EPParentBusinessTelNo,"+ _ 
                    " ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentMobileTelNo AS tblParameterEducation_EPParentMobileTelNo, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPParentEmailAddress AS tblParameterEducation_EPParentEmailAddress, "+ _ 
                    "")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPDOB AS tblParameterEducation_EPDOB, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPEthnicGroup AS tblParameterEducation_EPEthnicGroup, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPSEN AS tblParameterEducation_EPSEN, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPUPN AS tblParameterEducation_EPUPN, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPMale AS tblParameterEducation_EPMale, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPFemale AS tblParameterEducation_EPFemale, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPLookedAfterChild AS tblParameterEducation_EPLookedAfterChild, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPFreeSchoolMeals AS tblParameterEducation_EPFreeSchoolMeals, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPCurrentSchoolDFENo AS tblParameterEducation_EPCurrentSchoolDFENo, "+ _ 
                    "")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.EPCurrentSchoolStartDate AS tblParameterEducation_EPCurrentSchoolStar"+ _ 
                    "tDate, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseTeacherAdmissionLetters AS tblParameterEducation_UseTeacherAdmissi"+ _ 
                    "onLetters, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseCourses AS tblParameterEducation_UseCourses, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.SchoolPrimaryContactText AS tblParameterEducation_SchoolPrimaryContac"+ _ 
                    "tText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.SchoolSecondaryContactText AS tblParameterEducation_SchoolSecondaryCo"+ _ 
                    "ntactText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.LockScheduleAfterBilling AS tblParameterEducation_LockScheduleAfterBi"+ _ 
                    "lling, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseDebtorSummary AS tblParameterEducation_UseDebtorSummary, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.DefaultRegisteryKey AS tblParameterEducation_DefaultRegisteryKey, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.HighlightPupilsWithDebtOnSchedule AS tblParameterEducation_HighlightP"+ _ 
                    "upilsWithDebtOnSchedule, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.PropagatePupilTimeTableModifications AS tblParameterEducation_Propaga"+ _ 
                    "tePupilTimeTableModifications, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.PupilTuitionGroupDurationIsPerPupil AS tblParameterEducation_PupilTui"+ _ 
                    "tionGroupDurationIsPerPupil, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.SchoolThirdContactText AS tblParameterEducation_SchoolThirdContactTex"+ _ 
                    "t, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseWaitingLists AS tblParameterEducation_UseWaitingLists, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.UseApplications AS tblParameterEducation_UseApplications, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.AssumeAttendanceAndLessonDelivery AS tblParameterEducation_AssumeAtte"+ _ 
                    "ndanceAndLessonDelivery, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.FSMText AS tblParameterEducation_FSMText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.OrganisationPrimaryContactText AS tblParameterEducation_OrganisationP"+ _ 
                    "rimaryContactText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.OrganisationSecondaryContactText AS tblParameterEducation_Organisatio"+ _ 
                    "nSecondaryContactText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.OrganisationThirdContactText AS tblParameterEducation_OrganisationThi"+ _ 
                    "rdContactText, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("T.AllowAnyResourceTypeReplace AS tblParameterEducation_AllowAnyResource"+ _ 
                    "TypeReplace, ")
            builder.Append(vbCrLf & "            ")
            builder.Append("True AS _from0")
            builder.Append(vbCrLf & "        ")
            builder.Append("FROM ModelsStoreContainer.tblParameterEducation AS T")
            builder.Append(vbCrLf & "    ")
            builder.Append(") AS T1")
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblParameterEducations", builder.ToString)
        End Function
        
    End Class
    
End Namespace
