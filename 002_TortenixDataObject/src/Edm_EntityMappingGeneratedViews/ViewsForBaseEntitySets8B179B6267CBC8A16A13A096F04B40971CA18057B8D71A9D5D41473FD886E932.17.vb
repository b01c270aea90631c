' Supplies Entity Framework, through the EntityViewContainer base type, with pre-built Entity SQL
' views so that the mapping from store tables to Models entity types is read from fixed text
' instead of being worked out at run time. Each GetViewN function returns a pair. The key names a
' conceptual entity set in the Entities container. The value is a query that reads a fixed list of
' columns from the matching ModelsStoreContainer table and passes them, column for column, to the
' Models type constructor. The functions share no state, can be called in any order, and build
' their result fresh on each call. Shorter queries are returned as literals and longer ones go
' through a pre-sized StringBuilder, and both ways give the same text.
Option Strict Off
Option Explicit On


Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
    
        ''' <summary>
        ''' Maps each row of the tblEventGroupBooking store table to one tblEventGroupBooking entity
        ''' with no filter, join or grouping, so the set holds exactly one entity per table row. The
        ''' key is the set's full name, container then set, and that text is what ties this view to
        ''' its extent.
        ''' </summary>
        Private Function GetView436() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner SELECT renames each store column with a tblEventGroupBooking_ prefix, and
            ' the outer SELECT VALUE hands those aliases to the type constructor. Entity SQL
            ' constructor arguments are positional, so for eight columns the first alias fills the
            ' first property and the eighth fills the eighth. Reordering one list without the
            ' other would put values into the wrong properties. The _from0 column is always True
            ' and is never passed to the constructor.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEventGroupBookings", "
    SELECT VALUE -- Constructing tblEventGroupBookings
        [Models.tblEventGroupBooking](T1.tblEventGroupBooking_EventGroupBookingID, T1.tblEventGroupBooking_EventSchedule, T1.tblEventGroupBooking_SchoolID, T1.tblEventGroupBooking_ContactID, T1.tblEventGroupBooking_NoOfPupils, T1.tblEventGroupBooking_Notes, T1.tblEventGroupBooking_NoAttended, T1.tblEventGroupBooking_FSM)
    FROM (
        SELECT 
            T.EventGroupBookingID AS tblEventGroupBooking_EventGroupBookingID, 
            T.EventSchedule AS tblEventGroupBooking_EventSchedule, 
            T.SchoolID AS tblEventGroupBooking_SchoolID, 
            T.ContactID AS tblEventGroupBooking_ContactID, 
            T.NoOfPupils AS tblEventGroupBooking_NoOfPupils, 
            T.Notes AS tblEventGroupBooking_Notes, 
            T.NoAttended AS tblEventGroupBooking_NoAttended, 
            T.FSM AS tblEventGroupBooking_FSM, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventGroupBooking AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Builds the same kind of one-table projection for tblEventSchedule, with twenty columns.
        ''' It is one of the four views in this file that have twenty or more columns, and only
        ''' those four use a StringBuilder.
        ''' </summary>
        Private Function GetView437() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity of 2103 characters is only a starting buffer size. A longer text would
            ' make the builder grow on its own, and a shorter one leaves spare space unused. The
            ' number can change allocation but never the query that is returned.
            Dim builder As New System.Text.StringBuilder(2103)
            ' The whole query goes in with one Append. A column added to the inner SELECT must
            ' also be added to the constructor list at the position of its entity property. The
            ' shared tblEventSchedule_ prefix is what links each inner alias to its outer
            ' reference.
            builder.Append("
    SELECT VALUE -- Constructing tblEventSchedules
        [Models.tblEventSchedule](T1.tblEventSchedule_EventSchedule, T1.tblEventSchedule_EventID, T1.tblEventSchedule_EventMinimumNumber, T1.tblEventSchedule_EventMaximumNumber, T1.tblEventSchedule_VenueID, T1.tblEventSchedule_Sessions, T1.tblEventSchedule_SellPrice, T1.tblEventSchedule_VenueCostBasis, T1.tblEventSchedule_VenueCost, T1.tblEventSchedule_FoodCostBasis, T1.tblEventSchedule_FoodCost, T1.tblEventSchedule_StartDate, T1.tblEventSchedule_StartTime, T1.tblEventSchedule_FinishTime, T1.tblEventSchedule_Status, T1.tblEventSchedule_EventCancelReasonID, T1.tblEventSchedule_AdditionalChildCost, T1.tblEventSchedule_AccessSpaces, T1.tblEventSchedule_AccessCost, T1.tblEventSchedule_Notes)
    FROM (
        SELECT 
            T.EventSchedule AS tblEventSchedule_EventSchedule, 
            T.EventID AS tblEventSchedule_EventID, 
            T.EventMinimumNumber AS tblEventSchedule_EventMinimumNumber, 
            T.EventMaximumNumber AS tblEventSchedule_EventMaximumNumber, 
            T.VenueID AS tblEventSchedule_VenueID, 
            T.Sessions AS tblEventSchedule_Sessions, 
            T.SellPrice AS tblEventSchedule_SellPrice, 
            T.VenueCostBasis AS tblEventSchedule_VenueCostBasis, 
            T.VenueCost AS tblEventSchedule_VenueCost, 
            T.FoodCostBasis AS tblEventSchedule_FoodCostBasis, 
            T.FoodCost AS tblEventSchedule_FoodCost, 
            T.StartDate AS tblEventSchedule_StartDate, 
            T.StartTime AS tblEventSchedule_StartTime, 
            T.FinishTime AS tblEventSchedule_FinishTime, 
            T.Status AS tblEventSchedule_Status, 
            T.EventCancelReasonID AS tblEventSchedule_EventCancelReasonID, 
            T.AdditionalChildCost AS tblEventSchedule_AdditionalChildCost, 
            T.AccessSpaces AS tblEventSchedule_AccessSpaces, 
            T.AccessCost AS tblEventSchedule_AccessCost, 
            T.Notes AS tblEventSchedule_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventSchedule AS T
    ) AS T1")
            ' ToString turns the builder into the query string for the pair. The builder is a
            ' local, so nothing carries over from one call to the next.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEventSchedules", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Projects tblEventScheduleTeacher rows into tblEventScheduleTeacher entities using
        ''' thirteen columns, returned directly as a literal. The EventSchedule column is read like
        ''' any other value, and the view performs no join to the schedule table.
        ''' </summary>
        Private Function GetView438() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The query applies no conversion, default value or filter to any column. Whatever the
            ' store row holds, nulls included, reaches the matching constructor argument
            ' unchanged.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblEventScheduleTeachers", "
    SELECT VALUE -- Constructing tblEventScheduleTeachers
        [Models.tblEventScheduleTeacher](T1.tblEventScheduleTeacher_EventScheduleTeacher, T1.tblEventScheduleTeacher_EventSchedule, T1.tblEventScheduleTeacher_TeacherID, T1.tblEventScheduleTeacher_TeacherPaymentType, T1.tblEventScheduleTeacher_PayScalePoint, T1.tblEventScheduleTeacher_AdhocPayment, T1.tblEventScheduleTeacher_PayScale, T1.tblEventScheduleTeacher_PayClaimProcessed, T1.tblEventScheduleTeacher_IsLeadTeacher, T1.tblEventScheduleTeacher_DisplayOnline, T1.tblEventScheduleTeacher_Role, T1.tblEventScheduleTeacher_Duration, T1.tblEventScheduleTeacher_TaskResult)
    FROM (
        SELECT 
            T.EventScheduleTeacher AS tblEventScheduleTeacher_EventScheduleTeacher, 
            T.EventSchedule AS tblEventScheduleTeacher_EventSchedule, 
            T.TeacherID AS tblEventScheduleTeacher_TeacherID, 
            T.TeacherPaymentType AS tblEventScheduleTeacher_TeacherPaymentType, 
            T.PayScalePoint AS tblEventScheduleTeacher_PayScalePoint, 
            T.AdhocPayment AS tblEventScheduleTeacher_AdhocPayment, 
            T.PayScale AS tblEventScheduleTeacher_PayScale, 
            T.PayClaimProcessed AS tblEventScheduleTeacher_PayClaimProcessed, 
            T.IsLeadTeacher AS tblEventScheduleTeacher_IsLeadTeacher, 
            T.DisplayOnline AS tblEventScheduleTeacher_DisplayOnline, 
            T.Role AS tblEventScheduleTeacher_Role, 
            T.Duration AS tblEventScheduleTeacher_Duration, 
            T.TaskResult AS tblEventScheduleTeacher_TaskResult, 
            True AS _from0
        FROM ModelsStoreContainer.tblEventScheduleTeacher AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblContact rows into tblContact entities and is the widest view in this file,
        ''' with forty-three columns. ParentContactID is carried as a plain value, and the view does
        ''' no self-join, so parent contacts are not loaded by this query.
        ''' </summary>
        Private Function GetView439() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' At 3479 characters this is the largest starting capacity in the file, which matches
            ' the longest query text. As with the other builders, a wrong estimate would only
            ' change how often the buffer grows.
            Dim builder As New System.Text.StringBuilder(3479)
            ' With forty-three positional arguments, the order matters most here. For example,
            ' tblContact_INVEmail is the thirty-eighth alias in both the inner SELECT and the
            ' constructor list, and it must stay thirty-eighth in both. Otherwise the value lands
            ' in whichever property sits at that position in the Models type.
            builder.Append("
    SELECT VALUE -- Constructing tblContacts
        [Models.tblContact](T1.tblContact_ContactID, T1.tblContact_ParentContactID, T1.tblContact_ContactName, T1.tblContact_Individual, T1.tblContact_Title, T1.tblContact_FirstName, T1.tblContact_MiddleName, T1.tblContact_LastName, T1.tblContact_KnownAs, T1.tblContact_Email, T1.tblContact_WebSiteURL, T1.tblContact_LandLine1, T1.tblContact_LandLine2, T1.tblContact_Mobile1, T1.tblContact_Mobile2, T1.tblContact_FaxNo, T1.tblContact_AddressLine1, T1.tblContact_AddressLine2, T1.tblContact_Town, T1.tblContact_County, T1.tblContact_PostCode, T1.tblContact_Country, T1.tblContact_Position, T1.tblContact_CreatedDate, T1.tblContact_ContactCategory, T1.tblContact_Notes, T1.tblContact_Photo, T1.tblContact_DOB, T1.tblContact_ZendevioContactID, T1.tblContact_BusinessType, T1.tblContact_JobRole, T1.tblContact_INVAddressLine1, T1.tblContact_INVAddressLine2, T1.tblContact_INVTown, T1.tblContact_INVCounty, T1.tblContact_INVPostCode, T1.tblContact_INVCountry, T1.tblContact_INVEmail, T1.tblContact_INVTelNo, T1.tblContact_INVFaxNo, T1.tblContact_DBSCheck, T1.tblContact_DBSCheckSubmit, T1.tblContact_DBSCheckRef)
    FROM (
        SELECT 
            T.ContactID AS tblContact_ContactID, 
            T.ParentContactID AS tblContact_ParentContactID, 
            T.ContactName AS tblContact_ContactName, 
            T.Individual AS tblContact_Individual, 
            T.Title AS tblContact_Title, 
            T.FirstName AS tblContact_FirstName, 
            T.MiddleName AS tblContact_MiddleName, 
            T.LastName AS tblContact_LastName, 
            T.KnownAs AS tblContact_KnownAs, 
            T.Email AS tblContact_Email, 
            T.WebSiteURL AS tblContact_WebSiteURL, 
            T.LandLine1 AS tblContact_LandLine1, 
            T.LandLine2 AS tblContact_LandLine2, 
            T.Mobile1 AS tblContact_Mobile1, 
            T.Mobile2 AS tblContact_Mobile2, 
            T.FaxNo AS tblContact_FaxNo, 
            T.AddressLine1 AS tblContact_AddressLine1, 
            T.AddressLine2 AS tblContact_AddressLine2, 
            T.Town AS tblContact_Town, 
            T.County AS tblContact_County, 
            T.PostCode AS tblContact_PostCode, 
            T.Country AS tblContact_Country, 
            T.Position AS tblContact_Position, 
            T.CreatedDate AS tblContact_CreatedDate, 
            T.ContactCategory AS tblContact_ContactCategory, 
            T.Notes AS tblContact_Notes, 
            T.Photo AS tblContact_Photo, 
            T.DOB AS tblContact_DOB, 
            T.ZendevioContactID AS tblContact_ZendevioContactID, 
            T.BusinessType AS tblContact_BusinessType, 
            T.JobRole AS tblContact_JobRole, 
            T.INVAddressLine1 AS tblContact_INVAddressLine1, 
            T.INVAddressLine2 AS tblContact_INVAddressLine2, 
            T.INVTown AS tblContact_INVTown, 
            T.INVCounty AS tblContact_INVCounty, 
            T.INVPostCode AS tblContact_INVPostCode, 
            T.INVCountry AS tblContact_INVCountry, 
            T.INVEmail AS tblContact_INVEmail, 
            T.INVTelNo AS tblContact_INVTelNo, 
            T.INVFaxNo AS tblContact_INVFaxNo, 
            T.DBSCheck AS tblContact_DBSCheck, 
            T.DBSCheckSubmit AS tblContact_DBSCheckSubmit, 
            T.DBSCheckRef AS tblContact_DBSCheckRef, 
            True AS _from0
        FROM ModelsStoreContainer.tblContact AS T
    ) AS T1")
            ' Pairs the built text with the Entities.tblContacts key. A typing slip in this key
            ' would leave the query unattached to the contacts set.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblContacts", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Projects tblGovernor rows into tblGovernor entities using eleven columns, the first of
        ''' which is the column named Governor. With fewer than twenty columns, the text is returned
        ''' as a literal with no builder.
        ''' </summary>
        Private Function GetView440() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' As in every view here, each store column keeps its own name after the tblGovernor_
            ' prefix, so no column is computed or renamed beyond that prefix.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovernors", "
    SELECT VALUE -- Constructing tblGovernors
        [Models.tblGovernor](T1.tblGovernor_Governor, T1.tblGovernor_NINumber, T1.tblGovernor_RegisteredDisabled, T1.tblGovernor_DisabilityNumber, T1.tblGovernor_Impairment, T1.tblGovernor_Disability, T1.tblGovernor_EthnicGroup, T1.tblGovernor_Gender, T1.tblGovernor_WorkEmail, T1.tblGovernor_Archive, T1.tblGovernor_Occupation)
    FROM (
        SELECT 
            T.Governor AS tblGovernor_Governor, 
            T.NINumber AS tblGovernor_NINumber, 
            T.RegisteredDisabled AS tblGovernor_RegisteredDisabled, 
            T.DisabilityNumber AS tblGovernor_DisabilityNumber, 
            T.Impairment AS tblGovernor_Impairment, 
            T.Disability AS tblGovernor_Disability, 
            T.EthnicGroup AS tblGovernor_EthnicGroup, 
            T.Gender AS tblGovernor_Gender, 
            T.WorkEmail AS tblGovernor_WorkEmail, 
            T.Archive AS tblGovernor_Archive, 
            T.Occupation AS tblGovernor_Occupation, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovernor AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblTeacher rows into tblTeacher entities using twenty-four columns. These
        ''' include pay codes, bank account fields and Archive, all copied straight from the store
        ''' with no conditions.
        ''' </summary>
        Private Function GetView441() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity of 2137 sits just above the 2103 used for the twenty-column schedule
            ' view. It is a starting size only and does not limit the query length.
            Dim builder As New System.Text.StringBuilder(2137)
            ' The constructor list and the inner SELECT both run from TeacherID to Archive in the
            ' same order. Any edit has to keep the two lists aligned one to one.
            builder.Append("
    SELECT VALUE -- Constructing tblTeachers
        [Models.tblTeacher](T1.tblTeacher_TeacherID, T1.tblTeacher_Gender, T1.tblTeacher_DateStarted, T1.tblTeacher_DateFinished, T1.tblTeacher_NINumber, T1.tblTeacher_PayReference, T1.tblTeacher_ContractBasis, T1.tblTeacher_QualifiedTeacher, T1.tblTeacher_DfEENo, T1.tblTeacher_TravelBase, T1.tblTeacher_StdPayCode, T1.tblTeacher_BackPayCode, T1.tblTeacher_SickPayCode, T1.tblTeacher_ExpensesCode, T1.tblTeacher_Area, T1.tblTeacher_Faculty, T1.tblTeacher_Department, T1.tblTeacher_TeacherContract, T1.tblTeacher_LineManager, T1.tblTeacher_BankAccountNo, T1.tblTeacher_BankAccountSortCode, T1.tblTeacher_BankAccountName, T1.tblTeacher_BioText, T1.tblTeacher_Archive)
    FROM (
        SELECT 
            T.TeacherID AS tblTeacher_TeacherID, 
            T.Gender AS tblTeacher_Gender, 
            T.DateStarted AS tblTeacher_DateStarted, 
            T.DateFinished AS tblTeacher_DateFinished, 
            T.NINumber AS tblTeacher_NINumber, 
            T.PayReference AS tblTeacher_PayReference, 
            T.ContractBasis AS tblTeacher_ContractBasis, 
            T.QualifiedTeacher AS tblTeacher_QualifiedTeacher, 
            T.DfEENo AS tblTeacher_DfEENo, 
            T.TravelBase AS tblTeacher_TravelBase, 
            T.StdPayCode AS tblTeacher_StdPayCode, 
            T.BackPayCode AS tblTeacher_BackPayCode, 
            T.SickPayCode AS tblTeacher_SickPayCode, 
            T.ExpensesCode AS tblTeacher_ExpensesCode, 
            T.Area AS tblTeacher_Area, 
            T.Faculty AS tblTeacher_Faculty, 
            T.Department AS tblTeacher_Department, 
            T.TeacherContract AS tblTeacher_TeacherContract, 
            T.LineManager AS tblTeacher_LineManager, 
            T.BankAccountNo AS tblTeacher_BankAccountNo, 
            T.BankAccountSortCode AS tblTeacher_BankAccountSortCode, 
            T.BankAccountName AS tblTeacher_BankAccountName, 
            T.BioText AS tblTeacher_BioText, 
            T.Archive AS tblTeacher_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblTeacher AS T
    ) AS T1")
            ' Returns the teacher query under Entities.tblTeachers. Each call rebuilds the string
            ' from the builder local to that call.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTeachers", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Projects tblGovApplication rows into tblGovApplication entities using nine columns.
        ''' GovernorID, SchoolID and ReferredToSchoolID are passed through as plain values, without
        ''' joins.
        ''' </summary>
        Private Function GetView442() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The literal is returned as is, so the pair's value is exactly the query text between
            ' the quotes, including its leading line break and indentation.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovApplications", "
    SELECT VALUE -- Constructing tblGovApplications
        [Models.tblGovApplication](T1.tblGovApplication_GovApplicationID, T1.tblGovApplication_GovernorID, T1.tblGovApplication_SchoolType, T1.tblGovApplication_SchoolID, T1.tblGovApplication_ReferredToSchoolID, T1.tblGovApplication_ReferredDate, T1.tblGovApplication_ChildOfSchoolAge, T1.tblGovApplication_SupportingInformation, T1.tblGovApplication_Notes)
    FROM (
        SELECT 
            T.GovApplicationID AS tblGovApplication_GovApplicationID, 
            T.GovernorID AS tblGovApplication_GovernorID, 
            T.SchoolType AS tblGovApplication_SchoolType, 
            T.SchoolID AS tblGovApplication_SchoolID, 
            T.ReferredToSchoolID AS tblGovApplication_ReferredToSchoolID, 
            T.ReferredDate AS tblGovApplication_ReferredDate, 
            T.ChildOfSchoolAge AS tblGovApplication_ChildOfSchoolAge, 
            T.SupportingInformation AS tblGovApplication_SupportingInformation, 
            T.Notes AS tblGovApplication_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovApplication AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblOfstedInspection rows into tblOfstedInspection entities using five columns.
        ''' OfstedGrade is read as a stored value and is not joined to the grades table.
        ''' </summary>
        Private Function GetView443() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The five aliases in the constructor run in the same order as the inner SELECT: ID,
            ' SchoolID, grade, date, then Notes.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblOfstedInspections", "
    SELECT VALUE -- Constructing tblOfstedInspections
        [Models.tblOfstedInspection](T1.tblOfstedInspection_OfstedInspectionID, T1.tblOfstedInspection_SchoolID, T1.tblOfstedInspection_OfstedGrade, T1.tblOfstedInspection_OfstedInspectionDate, T1.tblOfstedInspection_Notes)
    FROM (
        SELECT 
            T.OfstedInspectionID AS tblOfstedInspection_OfstedInspectionID, 
            T.SchoolID AS tblOfstedInspection_SchoolID, 
            T.OfstedGrade AS tblOfstedInspection_OfstedGrade, 
            T.OfstedInspectionDate AS tblOfstedInspection_OfstedInspectionDate, 
            T.Notes AS tblOfstedInspection_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblOfstedInspection AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblOfstedGrade rows using three columns, the smallest view in this file.
        ''' </summary>
        Private Function GetView444() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Traced through one row: the OfstedGradeID, OfstedGradeDsc and Archive values become
            ' tblOfstedGrade_OfstedGradeID, tblOfstedGrade_OfstedGradeDsc and
            ' tblOfstedGrade_Archive, along with _from0 set to True. The constructor then takes
            ' just the three aliased values as its first, second and third arguments.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblOfstedGrades", "
    SELECT VALUE -- Constructing tblOfstedGrades
        [Models.tblOfstedGrade](T1.tblOfstedGrade_OfstedGradeID, T1.tblOfstedGrade_OfstedGradeDsc, T1.tblOfstedGrade_Archive)
    FROM (
        SELECT 
            T.OfstedGradeID AS tblOfstedGrade_OfstedGradeID, 
            T.OfstedGradeDsc AS tblOfstedGrade_OfstedGradeDsc, 
            T.Archive AS tblOfstedGrade_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblOfstedGrade AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblCommittee rows into tblCommittee entities using four columns. SchoolID comes
        ''' last in both lists, so it fills the fourth constructor position.
        ''' </summary>
        Private Function GetView445() As System.Collections.Generic.KeyValuePair(Of String, String)
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblCommittees", "
    SELECT VALUE -- Constructing tblCommittees
        [Models.tblCommittee](T1.tblCommittee_CommitteeID, T1.tblCommittee_CommitteeDsc, T1.tblCommittee_Archive, T1.tblCommittee_SchoolID)
    FROM (
        SELECT 
            T.CommitteeID AS tblCommittee_CommitteeID, 
            T.CommitteeDsc AS tblCommittee_CommitteeDsc, 
            T.Archive AS tblCommittee_Archive, 
            T.SchoolID AS tblCommittee_SchoolID, 
            True AS _from0
        FROM ModelsStoreContainer.tblCommittee AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblGovPosComposition rows using four columns. NumberOfGovernors is passed
        ''' through as stored, with no counting or aggregation in the query.
        ''' </summary>
        Private Function GetView446() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key names the Entities.tblGovPosCompositions set, and the constructor builds
            ' Models.tblGovPosComposition. These must stay the set and the element type that
            ' belong together.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovPosCompositions", "
    SELECT VALUE -- Constructing tblGovPosCompositions
        [Models.tblGovPosComposition](T1.tblGovPosComposition_GovPosComposition, T1.tblGovPosComposition_SchoolID, T1.tblGovPosComposition_GovPosition, T1.tblGovPosComposition_NumberOfGovernors)
    FROM (
        SELECT 
            T.GovPosComposition AS tblGovPosComposition_GovPosComposition, 
            T.SchoolID AS tblGovPosComposition_SchoolID, 
            T.GovPosition AS tblGovPosComposition_GovPosition, 
            T.NumberOfGovernors AS tblGovPosComposition_NumberOfGovernors, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovPosComposition AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Projects tblGroupWaitingList rows into tblGroupWaitingList entities using twenty-two
        ''' columns. These include payment, payslip and teacher references, all read from the single
        ''' table without joins.
        ''' </summary>
        Private Function GetView447() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity of 2462 characters falls between the twenty-four-column teacher view
            ' and the forty-three-column contact view, in line with this query's length. It
            ' affects only the initial allocation.
            Dim builder As New System.Text.StringBuilder(2462)
            ' The twenty-two aliases appear in the same order in the constructor and the inner
            ' SELECT, from GroupWaitingListID through OnlineApplicationLineID. A column inserted
            ' in one list must go at the same position in the other.
            builder.Append("
    SELECT VALUE -- Constructing tblGroupWaitingLists
        [Models.tblGroupWaitingList](T1.tblGroupWaitingList_GroupWaitingListID, T1.tblGroupWaitingList_PupilID, T1.tblGroupWaitingList_GroupID, T1.tblGroupWaitingList_ResourceSource, T1.tblGroupWaitingList_ApplicationDate, T1.tblGroupWaitingList_StartDate, T1.tblGroupWaitingList_Notes, T1.tblGroupWaitingList_PaymentType, T1.tblGroupWaitingList_ChequeNo, T1.tblGroupWaitingList_PaymentNotes, T1.tblGroupWaitingList_PaidWithApplication, T1.tblGroupWaitingList_PayslipTransID, T1.tblGroupWaitingList_PayslipLineNo, T1.tblGroupWaitingList_Debtor, T1.tblGroupWaitingList_TeacherID, T1.tblGroupWaitingList_Subject, T1.tblGroupWaitingList_Remission, T1.tblGroupWaitingList_GroupMemberID, T1.tblGroupWaitingList_ActivityRate, T1.tblGroupWaitingList_BillingType, T1.tblGroupWaitingList_ResourceGroup, T1.tblGroupWaitingList_OnlineApplicationLineID)
    FROM (
        SELECT 
            T.GroupWaitingListID AS tblGroupWaitingList_GroupWaitingListID, 
            T.PupilID AS tblGroupWaitingList_PupilID, 
            T.GroupID AS tblGroupWaitingList_GroupID, 
            T.ResourceSource AS tblGroupWaitingList_ResourceSource, 
            T.ApplicationDate AS tblGroupWaitingList_ApplicationDate, 
            T.StartDate AS tblGroupWaitingList_StartDate, 
            T.Notes AS tblGroupWaitingList_Notes, 
            T.PaymentType AS tblGroupWaitingList_PaymentType, 
            T.ChequeNo AS tblGroupWaitingList_ChequeNo, 
            T.PaymentNotes AS tblGroupWaitingList_PaymentNotes, 
            T.PaidWithApplication AS tblGroupWaitingList_PaidWithApplication, 
            T.PayslipTransID AS tblGroupWaitingList_PayslipTransID, 
            T.PayslipLineNo AS tblGroupWaitingList_PayslipLineNo, 
            T.Debtor AS tblGroupWaitingList_Debtor, 
            T.TeacherID AS tblGroupWaitingList_TeacherID, 
            T.Subject AS tblGroupWaitingList_Subject, 
            T.Remission AS tblGroupWaitingList_Remission, 
            T.GroupMemberID AS tblGroupWaitingList_GroupMemberID, 
            T.ActivityRate AS tblGroupWaitingList_ActivityRate, 
            T.BillingType AS tblGroupWaitingList_BillingType, 
            T.ResourceGroup AS tblGroupWaitingList_ResourceGroup, 
            T.OnlineApplicationLineID AS tblGroupWaitingList_OnlineApplicationLineID, 
            True AS _from0
        FROM ModelsStoreContainer.tblGroupWaitingList AS T
    ) AS T1")
            ' Returns the waiting-list query under Entities.tblGroupWaitingLists. This is the last
            ' view in the file and follows the same build-then-ToString pattern as the other
            ' builder views.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGroupWaitingLists", builder.ToString)
        End Function
        
    End Class
    
End Namespace
