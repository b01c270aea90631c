' Supplies Entity SQL view definitions to the Entity Framework mapping layer through the
' EntityViewContainer base. Each view expresses one store table of the Models store schema in
' terms of its matching conceptual entity set. Each GetView function returns a pair: the key names
' a ModelsStoreContainer entity set and the value is the query text. The functions touch no shared
' state, so calling them in any order gives the same pairs. Every query has two levels: an inner
' SELECT reads one conceptual set and renames each property with a table prefix, and an outer
' SELECT VALUE passes those columns by position into the store type's constructor.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Collections.Generic


Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits Global.System.Data.Mapping.EntityViewContainer

#Region "View Initialization Functions"
    ''' <summary>
    ''' Builds the view for the store set tblProvision from the conceptual set
    ''' Entities.tblProvisions, mapping each property straight across with no filter or conversion.
    ''' </summary>
    Private Function GetView112() As KeyValuePair(Of String, String)

        ' The key must be exactly the container-qualified store set name. The mapping layer
        ' matches the view to its entity set by this string, so a changed spelling leaves the set
        ' without this view.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblProvision", "
    SELECT VALUE -- Constructing tblProvision
        [Models.Store.tblProvision](T1.tblProvision_Provision, T1.tblProvision_ActivityPlan, T1.tblProvision_ProvisionPeriod, T1.tblProvision_StartDate, T1.tblProvision_EndDate, T1.tblProvision_Status, T1.tblProvision_MaxSessions, T1.tblProvision_PupilCount, T1.tblProvision_VenueRoom, T1.tblProvision_ProvisionCost, T1.tblProvision_DiscountPercentage)
    FROM (
        SELECT 
            T.Provision AS tblProvision_Provision, 
            T.ActivityPlan AS tblProvision_ActivityPlan, 
            T.ProvisionPeriod AS tblProvision_ProvisionPeriod, 
            T.StartDate AS tblProvision_StartDate, 
            T.EndDate AS tblProvision_EndDate, 
            T.Status AS tblProvision_Status, 
            T.MaxSessions AS tblProvision_MaxSessions, 
            T.PupilCount AS tblProvision_PupilCount, 
            T.VenueRoom AS tblProvision_VenueRoom, 
            T.ProvisionCost AS tblProvision_ProvisionCost, 
            T.DiscountPercentage AS tblProvision_DiscountPercentage, 
            True AS _from0
        FROM Entities.tblProvisions AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblProvisionPeriod. Each entity in
    ''' Entities.tblProvisionPeriods yields one store row, and an empty conceptual set yields an
    ''' empty result rather than an error.
    ''' </summary>
    Private Function GetView113() As KeyValuePair(Of String, String)

        ' Entity SQL type constructors take their arguments by position. The order inside the
        ' brackets must follow the property order of Models.Store.tblProvisionPeriod, not the
        ' order of the inner SELECT. Swapping FromDate and ToDate here would silently store each
        ' value in the other column.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblProvisionPeriod", "
    SELECT VALUE -- Constructing tblProvisionPeriod
        [Models.Store.tblProvisionPeriod](T1.tblProvisionPeriod_ProvisionPeriod, T1.tblProvisionPeriod_ProvisionPeriodDsc, T1.tblProvisionPeriod_ProvisionType, T1.tblProvisionPeriod_PeriodYear, T1.tblProvisionPeriod_PeriodNo, T1.tblProvisionPeriod_FromDate, T1.tblProvisionPeriod_BreakFromDate, T1.tblProvisionPeriod_BreakToDate, T1.tblProvisionPeriod_ToDate, T1.tblProvisionPeriod_DefaultSessions, T1.tblProvisionPeriod_DefaultMaxSessions, T1.tblProvisionPeriod_OpenReporting)
    FROM (
        SELECT 
            T.ProvisionPeriod AS tblProvisionPeriod_ProvisionPeriod, 
            T.ProvisionPeriodDsc AS tblProvisionPeriod_ProvisionPeriodDsc, 
            T.ProvisionType AS tblProvisionPeriod_ProvisionType, 
            T.PeriodYear AS tblProvisionPeriod_PeriodYear, 
            T.PeriodNo AS tblProvisionPeriod_PeriodNo, 
            T.FromDate AS tblProvisionPeriod_FromDate, 
            T.BreakFromDate AS tblProvisionPeriod_BreakFromDate, 
            T.BreakToDate AS tblProvisionPeriod_BreakToDate, 
            T.ToDate AS tblProvisionPeriod_ToDate, 
            T.DefaultSessions AS tblProvisionPeriod_DefaultSessions, 
            T.DefaultMaxSessions AS tblProvisionPeriod_DefaultMaxSessions, 
            T.OpenReporting AS tblProvisionPeriod_OpenReporting, 
            True AS _from0
        FROM Entities.tblProvisionPeriods AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblProvisionType, copying each property of
    ''' Entities.tblProvisionTypes into the store type of the same name.
    ''' </summary>
    Private Function GetView114() As KeyValuePair(Of String, String)

        ' The inner SELECT gives every property a tblProvisionType_ prefix. The outer constructor
        ' then refers to those aliases through T1, so the aliases used on both levels must stay
        ' identical whenever a column is added or renamed.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblProvisionType", "
    SELECT VALUE -- Constructing tblProvisionType
        [Models.Store.tblProvisionType](T1.tblProvisionType_ProvisionType, T1.tblProvisionType_ProvisionTypeDsc, T1.tblProvisionType_PeriodType, T1.tblProvisionType_DefineProvisionBreaks, T1.tblProvisionType_DefaultFrequency, T1.tblProvisionType_DefaultSessions, T1.tblProvisionType_DefaultDuration, T1.tblProvisionType_Archive)
    FROM (
        SELECT 
            T.ProvisionType AS tblProvisionType_ProvisionType, 
            T.ProvisionTypeDsc AS tblProvisionType_ProvisionTypeDsc, 
            T.PeriodType AS tblProvisionType_PeriodType, 
            T.DefineProvisionBreaks AS tblProvisionType_DefineProvisionBreaks, 
            T.DefaultFrequency AS tblProvisionType_DefaultFrequency, 
            T.DefaultSessions AS tblProvisionType_DefaultSessions, 
            T.DefaultDuration AS tblProvisionType_DefaultDuration, 
            T.Archive AS tblProvisionType_Archive, 
            True AS _from0
        FROM Entities.tblProvisionTypes AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilApplication. This is the widest table in the
    ''' group, so the query text is assembled in a StringBuilder before being paired with its key.
    ''' </summary>
    Private Function GetView115() As KeyValuePair(Of String, String)

        ' Reserving 4342 characters up front means a single Append of query text up to that length
        ' fits without the builder reallocating its buffer. Longer text still works, but the
        ' buffer then grows during the Append.
        Dim queryString As New Global.System.Text.StringBuilder(4342)

        ' Every property of Entities.tblPupilApplications is listed twice: once as a prefixed
        ' alias in the inner SELECT and once as a positional argument to the constructor. A column
        ' added to one list must also be added to the other, at the position the store type
        ' expects.
        queryString.Append("
    SELECT VALUE -- Constructing tblPupilApplication
        [Models.Store.tblPupilApplication](T1.tblPupilApplication_PupilApplication, T1.tblPupilApplication_CustomerType, T1.tblPupilApplication_ResourceSource, T1.tblPupilApplication_ApplicationDate, T1.tblPupilApplication_StartDate, T1.tblPupilApplication_TuitionCost, T1.tblPupilApplication_PayerTuitionRemissionAmt, T1.tblPupilApplication_TuitionRemissionAmt, T1.tblPupilApplication_TuitionSubsidyAmt, T1.tblPupilApplication_SiblingDiscountAmt, T1.tblPupilApplication_EnrolmentFee, T1.tblPupilApplication_PaymentType, T1.tblPupilApplication_ChequeNo, T1.tblPupilApplication_PaymentNotes, T1.tblPupilApplication_PrintReceipt, T1.tblPupilApplication_PaidWithApplication, T1.tblPupilApplication_ReceiptLineNo, T1.tblPupilApplication_MultiActivityAmt, T1.tblPupilApplication_PupilID, T1.tblPupilApplication_CustomerContactID, T1.tblPupilApplication_Debtor, T1.tblPupilApplication_ActivityPlan, T1.tblPupilApplication_TeacherID, T1.tblPupilApplication_ResourceGroup, T1.tblPupilApplication_StartAssessment, T1.tblPupilApplication_TuitionActivityRate, T1.tblPupilApplication_PayerTuitionRemission, T1.tblPupilApplication_TuitionRemission, T1.tblPupilApplication_TuitionSubsidy, T1.tblPupilApplication_ReceiptNo, T1.tblPupilApplication_PupilTuitionID, T1.tblPupilApplication_Subject, T1.tblPupilApplication_InvoiceID, T1.tblPupilApplication_InvoiceNo, T1.tblPupilApplication_CoachRoute, T1.tblPupilApplication_CoachRouteStop, T1.tblPupilApplication_CoachFee, T1.tblPupilApplication_ReceiptID, T1.tblPupilApplication_VATValue)
    FROM (
        SELECT 
            T.PupilApplication AS tblPupilApplication_PupilApplication, 
            T.CustomerType AS tblPupilApplication_CustomerType, 
            T.ResourceSource AS tblPupilApplication_ResourceSource, 
            T.ApplicationDate AS tblPupilApplication_ApplicationDate, 
            T.StartDate AS tblPupilApplication_StartDate, 
            T.TuitionCost AS tblPupilApplication_TuitionCost, 
            T.PayerTuitionRemissionAmt AS tblPupilApplication_PayerTuitionRemissionAmt, 
            T.TuitionRemissionAmt AS tblPupilApplication_TuitionRemissionAmt, 
            T.TuitionSubsidyAmt AS tblPupilApplication_TuitionSubsidyAmt, 
            T.SiblingDiscountAmt AS tblPupilApplication_SiblingDiscountAmt, 
            T.EnrolmentFee AS tblPupilApplication_EnrolmentFee, 
            T.PaymentType AS tblPupilApplication_PaymentType, 
            T.ChequeNo AS tblPupilApplication_ChequeNo, 
            T.PaymentNotes AS tblPupilApplication_PaymentNotes, 
            T.PrintReceipt AS tblPupilApplication_PrintReceipt, 
            T.PaidWithApplication AS tblPupilApplication_PaidWithApplication, 
            T.ReceiptLineNo AS tblPupilApplication_ReceiptLineNo, 
            T.MultiActivityAmt AS tblPupilApplication_MultiActivityAmt, 
            T.PupilID AS tblPupilApplication_PupilID, 
            T.CustomerContactID AS tblPupilApplication_CustomerContactID, 
            T.Debtor AS tblPupilApplication_Debtor, 
            T.ActivityPlan AS tblPupilApplication_ActivityPlan, 
            T.TeacherID AS tblPupilApplication_TeacherID, 
            T.ResourceGroup AS tblPupilApplication_ResourceGroup, 
            T.StartAssessment AS tblPupilApplication_StartAssessment, 
            T.TuitionActivityRate AS tblPupilApplication_TuitionActivityRate, 
            T.PayerTuitionRemission AS tblPupilApplication_PayerTuitionRemission, 
            T.TuitionRemission AS tblPupilApplication_TuitionRemission, 
            T.TuitionSubsidy AS tblPupilApplication_TuitionSubsidy, 
            T.ReceiptNo AS tblPupilApplication_ReceiptNo, 
            T.PupilTuitionID AS tblPupilApplication_PupilTuitionID, 
            T.Subject AS tblPupilApplication_Subject, 
            T.InvoiceID AS tblPupilApplication_InvoiceID, 
            T.InvoiceNo AS tblPupilApplication_InvoiceNo, 
            T.CoachRoute AS tblPupilApplication_CoachRoute, 
            T.CoachRouteStop AS tblPupilApplication_CoachRouteStop, 
            T.CoachFee AS tblPupilApplication_CoachFee, 
            T.ReceiptID AS tblPupilApplication_ReceiptID, 
            T.VATValue AS tblPupilApplication_VATValue, 
            True AS _from0
        FROM Entities.tblPupilApplications AS T
    ) AS T1")

        ' ToString copies the builder's contents into the value string. The key still names the
        ' store set, so the builder path yields a pair of the same shape as the functions that
        ' return a literal.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilApplication", queryString.ToString())

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilAttendance from Entities.tblPupilAttendances, one
    ''' store row per conceptual entity.
    ''' </summary>
    Private Function GetView116() As KeyValuePair(Of String, String)

        ' The constructor starts with DiaryVenueId rather than PupilAttendance because arguments
        ' follow the store type's declared property order. When columns are reordered, match that
        ' declaration rather than the apparent key column.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilAttendance", "
    SELECT VALUE -- Constructing tblPupilAttendance
        [Models.Store.tblPupilAttendance](T1.tblPupilAttendance_DiaryVenueId, T1.tblPupilAttendance_PupilTuitionDetail, T1.tblPupilAttendance_Notes, T1.tblPupilAttendance_Offset, T1.tblPupilAttendance_Duration, T1.tblPupilAttendance_RegisterKey, T1.tblPupilAttendance_PupilAttendance, T1.tblPupilAttendance_OrgDuration, T1.tblPupilAttendance_OrgOffset)
    FROM (
        SELECT 
            T.DiaryVenueId AS tblPupilAttendance_DiaryVenueId, 
            T.PupilTuitionDetail AS tblPupilAttendance_PupilTuitionDetail, 
            T.Notes AS tblPupilAttendance_Notes, 
            T.Offset AS tblPupilAttendance_Offset, 
            T.Duration AS tblPupilAttendance_Duration, 
            T.RegisterKey AS tblPupilAttendance_RegisterKey, 
            T.PupilAttendance AS tblPupilAttendance_PupilAttendance, 
            T.OrgDuration AS tblPupilAttendance_OrgDuration, 
            T.OrgOffset AS tblPupilAttendance_OrgOffset, 
            True AS _from0
        FROM Entities.tblPupilAttendances AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilCourseTuition, a direct property-for-property copy
    ''' from Entities.tblPupilCourseTuitions.
    ''' </summary>
    Private Function GetView117() As KeyValuePair(Of String, String)

        ' Property names on the inner SELECT, such as PrevYearsInTuition, must match the
        ' conceptual entity exactly. A name absent from the entity makes the query fail when the
        ' view is compiled, not when a row is read.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilCourseTuition", "
    SELECT VALUE -- Constructing tblPupilCourseTuition
        [Models.Store.tblPupilCourseTuition](T1.tblPupilCourseTuition_PupilTuitionID, T1.tblPupilCourseTuition_PupilCourseTuition, T1.tblPupilCourseTuition_PrevYearsInTuition, T1.tblPupilCourseTuition_CourseStartGrade, T1.tblPupilCourseTuition_RequiresAudition, T1.tblPupilCourseTuition_UnaccompaniedLeaver)
    FROM (
        SELECT 
            T.PupilTuitionID AS tblPupilCourseTuition_PupilTuitionID, 
            T.PupilCourseTuition AS tblPupilCourseTuition_PupilCourseTuition, 
            T.PrevYearsInTuition AS tblPupilCourseTuition_PrevYearsInTuition, 
            T.CourseStartGrade AS tblPupilCourseTuition_CourseStartGrade, 
            T.RequiresAudition AS tblPupilCourseTuition_RequiresAudition, 
            T.UnaccompaniedLeaver AS tblPupilCourseTuition_UnaccompaniedLeaver, 
            True AS _from0
        FROM Entities.tblPupilCourseTuitions AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilPath from Entities.tblPupilPaths, passing the
    ''' properties to the store constructor in its declared order.
    ''' </summary>
    Private Function GetView118() As KeyValuePair(Of String, String)

        ' The query has no WHERE clause, so every conceptual tblPupilPath entity, including one
        ' with a null FinishDate, appears in the store view unchanged.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilPath", "
    SELECT VALUE -- Constructing tblPupilPath
        [Models.Store.tblPupilPath](T1.tblPupilPath_PupilPathID, T1.tblPupilPath_PupilID, T1.tblPupilPath_StartDate, T1.tblPupilPath_FinishDate, T1.tblPupilPath_Notes, T1.tblPupilPath_LeaveReason, T1.tblPupilPath_HireID)
    FROM (
        SELECT 
            T.PupilPathID AS tblPupilPath_PupilPathID, 
            T.PupilID AS tblPupilPath_PupilID, 
            T.StartDate AS tblPupilPath_StartDate, 
            T.FinishDate AS tblPupilPath_FinishDate, 
            T.Notes AS tblPupilPath_Notes, 
            T.LeaveReason AS tblPupilPath_LeaveReason, 
            T.HireID AS tblPupilPath_HireID, 
            True AS _from0
        FROM Entities.tblPupilPaths AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilProvision, copying each scheduling and report
    ''' property from Entities.tblPupilProvisions.
    ''' </summary>
    Private Function GetView119() As KeyValuePair(Of String, String)

        ' The SELECT VALUE form returns the constructed tblPupilProvision values themselves rather
        ' than rows that wrap them. That is why the outer query has a single constructor
        ' expression and no column list.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilProvision", "
    SELECT VALUE -- Constructing tblPupilProvision
        [Models.Store.tblPupilProvision](T1.tblPupilProvision_PupilProvision, T1.tblPupilProvision_PupilTuitionDetail, T1.tblPupilProvision_Provision, T1.tblPupilProvision_TeachingGroup, T1.tblPupilProvision_Offset, T1.tblPupilProvision_Assessment, T1.tblPupilProvision_Subject, T1.tblPupilProvision_Duration, T1.tblPupilProvision_LessonType, T1.tblPupilProvision_ReportManagerAnnotation, T1.tblPupilProvision_ReportManagerComment, T1.tblPupilProvision_ReportAuthorisedBy, T1.tblPupilProvision_ReportTeacherComment, T1.tblPupilProvision_ReportStatus, T1.tblPupilProvision_ReportTeacherID)
    FROM (
        SELECT 
            T.PupilProvision AS tblPupilProvision_PupilProvision, 
            T.PupilTuitionDetail AS tblPupilProvision_PupilTuitionDetail, 
            T.Provision AS tblPupilProvision_Provision, 
            T.TeachingGroup AS tblPupilProvision_TeachingGroup, 
            T.Offset AS tblPupilProvision_Offset, 
            T.Assessment AS tblPupilProvision_Assessment, 
            T.Subject AS tblPupilProvision_Subject, 
            T.Duration AS tblPupilProvision_Duration, 
            T.LessonType AS tblPupilProvision_LessonType, 
            T.ReportManagerAnnotation AS tblPupilProvision_ReportManagerAnnotation, 
            T.ReportManagerComment AS tblPupilProvision_ReportManagerComment, 
            T.ReportAuthorisedBy AS tblPupilProvision_ReportAuthorisedBy, 
            T.ReportTeacherComment AS tblPupilProvision_ReportTeacherComment, 
            T.ReportStatus AS tblPupilProvision_ReportStatus, 
            T.ReportTeacherID AS tblPupilProvision_ReportTeacherID, 
            True AS _from0
        FROM Entities.tblPupilProvisions AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilSchool, one of the narrowest tables here, copying
    ''' each property of Entities.tblPupilSchools straight across.
    ''' </summary>
    Private Function GetView120() As KeyValuePair(Of String, String)

        ' The inner alias T and outer alias T1 are local to this query. Reusing the same letters
        ' in every function here causes no clash because each view is compiled on its own.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilSchool", "
    SELECT VALUE -- Constructing tblPupilSchool
        [Models.Store.tblPupilSchool](T1.tblPupilSchool_PupilSchool, T1.tblPupilSchool_SchoolID, T1.tblPupilSchool_PupilID, T1.tblPupilSchool_StartDate, T1.tblPupilSchool_EndDate)
    FROM (
        SELECT 
            T.PupilSchool AS tblPupilSchool_PupilSchool, 
            T.SchoolID AS tblPupilSchool_SchoolID, 
            T.PupilID AS tblPupilSchool_PupilID, 
            T.StartDate AS tblPupilSchool_StartDate, 
            T.EndDate AS tblPupilSchool_EndDate, 
            True AS _from0
        FROM Entities.tblPupilSchools AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilTuition. Like tblPupilApplication, its text is
    ''' assembled in a StringBuilder before being returned with its key.
    ''' </summary>
    Private Function GetView121() As KeyValuePair(Of String, String)

        ' Reserving 2191 characters, about half the tblPupilApplication figure, keeps the single
        ' Append that follows from growing the buffer, provided the query text is no longer than
        ' that.
        Dim queryString As New Global.System.Text.StringBuilder(2191)

        ' PrevYearsInTutiion is spelled this way in the alias, the property reference and the
        ' constructor argument alike. Any rename must change all three together and match both the
        ' conceptual and the store model.
        queryString.Append("
    SELECT VALUE -- Constructing tblPupilTuition
        [Models.Store.tblPupilTuition](T1.tblPupilTuition_PupilTuitionID, T1.tblPupilTuition_PupilID, T1.tblPupilTuition_BillingType, T1.tblPupilTuition_StartDate, T1.tblPupilTuition_FinishDate, T1.tblPupilTuition_Notes, T1.tblPupilTuition_LeaveReason, T1.tblPupilTuition_CoachRoute, T1.tblPupilTuition_CoachRouteStop, T1.tblPupilTuition_HireID, T1.tblPupilTuition_Debtor, T1.tblPupilTuition_ActivityRate, T1.tblPupilTuition_Remission, T1.tblPupilTuition_Subsidy, T1.tblPupilTuition_OnlineTuitionLineID, T1.tblPupilTuition_SuspensionStarts, T1.tblPupilTuition_SuspensionEnds, T1.tblPupilTuition_PrevYearsInTutiion, T1.tblPupilTuition_CourseStartGrade, T1.tblPupilTuition_RequiresAudition, T1.tblPupilTuition_UnaccompaniedLeaver)
    FROM (
        SELECT 
            T.PupilTuitionID AS tblPupilTuition_PupilTuitionID, 
            T.PupilID AS tblPupilTuition_PupilID, 
            T.BillingType AS tblPupilTuition_BillingType, 
            T.StartDate AS tblPupilTuition_StartDate, 
            T.FinishDate AS tblPupilTuition_FinishDate, 
            T.Notes AS tblPupilTuition_Notes, 
            T.LeaveReason AS tblPupilTuition_LeaveReason, 
            T.CoachRoute AS tblPupilTuition_CoachRoute, 
            T.CoachRouteStop AS tblPupilTuition_CoachRouteStop, 
            T.HireID AS tblPupilTuition_HireID, 
            T.Debtor AS tblPupilTuition_Debtor, 
            T.ActivityRate AS tblPupilTuition_ActivityRate, 
            T.Remission AS tblPupilTuition_Remission, 
            T.Subsidy AS tblPupilTuition_Subsidy, 
            T.OnlineTuitionLineID AS tblPupilTuition_OnlineTuitionLineID, 
            T.SuspensionStarts AS tblPupilTuition_SuspensionStarts, 
            T.SuspensionEnds AS tblPupilTuition_SuspensionEnds, 
            T.PrevYearsInTutiion AS tblPupilTuition_PrevYearsInTutiion, 
            T.CourseStartGrade AS tblPupilTuition_CourseStartGrade, 
            T.RequiresAudition AS tblPupilTuition_RequiresAudition, 
            T.UnaccompaniedLeaver AS tblPupilTuition_UnaccompaniedLeaver, 
            True AS _from0
        FROM Entities.tblPupilTuitions AS T
    ) AS T1")

        ' Pairs the store set name with the assembled text. After this, the builder is no longer
        ' referenced and the string alone carries the view.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilTuition", queryString.ToString())

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilTuitionCredit from
    ''' Entities.tblPupilTuitionCredits, one store row per conceptual entity.
    ''' </summary>
    Private Function GetView122() As KeyValuePair(Of String, String)

        ' The store constructor receives exactly the properties read by the inner SELECT, in the
        ' store type's order. A store column missing from both lists would cause a mismatch when
        ' the view is compiled against the model.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilTuitionCredit", "
    SELECT VALUE -- Constructing tblPupilTuitionCredit
        [Models.Store.tblPupilTuitionCredit](T1.tblPupilTuitionCredit_PupilTuitionCredit, T1.tblPupilTuitionCredit_Debtor, T1.tblPupilTuitionCredit_Pupil, T1.tblPupilTuitionCredit_Invoice, T1.tblPupilTuitionCredit_ReceiptLine, T1.tblPupilTuitionCredit_ActivityRate, T1.tblPupilTuitionCredit_BillingType, T1.tblPupilTuitionCredit_LedgerCode, T1.tblPupilTuitionCredit_Duration, T1.tblPupilTuitionCredit_PeriodYear, T1.tblPupilTuitionCredit_DateCreated, T1.tblPupilTuitionCredit_Department, T1.tblPupilTuitionCredit_Funding, T1.tblPupilTuitionCredit_PaymentNotes, T1.tblPupilTuitionCredit_ChequeNo, T1.tblPupilTuitionCredit_PaymentType, T1.tblPupilTuitionCredit_TotalPaid)
    FROM (
        SELECT 
            T.PupilTuitionCredit AS tblPupilTuitionCredit_PupilTuitionCredit, 
            T.Debtor AS tblPupilTuitionCredit_Debtor, 
            T.Pupil AS tblPupilTuitionCredit_Pupil, 
            T.Invoice AS tblPupilTuitionCredit_Invoice, 
            T.ReceiptLine AS tblPupilTuitionCredit_ReceiptLine, 
            T.ActivityRate AS tblPupilTuitionCredit_ActivityRate, 
            T.BillingType AS tblPupilTuitionCredit_BillingType, 
            T.LedgerCode AS tblPupilTuitionCredit_LedgerCode, 
            T.Duration AS tblPupilTuitionCredit_Duration, 
            T.PeriodYear AS tblPupilTuitionCredit_PeriodYear, 
            T.DateCreated AS tblPupilTuitionCredit_DateCreated, 
            T.Department AS tblPupilTuitionCredit_Department, 
            T.Funding AS tblPupilTuitionCredit_Funding, 
            T.PaymentNotes AS tblPupilTuitionCredit_PaymentNotes, 
            T.ChequeNo AS tblPupilTuitionCredit_ChequeNo, 
            T.PaymentType AS tblPupilTuitionCredit_PaymentType, 
            T.TotalPaid AS tblPupilTuitionCredit_TotalPaid, 
            True AS _from0
        FROM Entities.tblPupilTuitionCredits AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblPupilTuitionDetail, copying dates, plan and transfer
    ''' fields from Entities.tblPupilTuitionDetails.
    ''' </summary>
    Private Function GetView123() As KeyValuePair(Of String, String)

        ' TransferredFrom is copied as a plain value like every other property. The view makes no
        ' join, so any link it holds to another detail row is carried only as that value.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblPupilTuitionDetail", "
    SELECT VALUE -- Constructing tblPupilTuitionDetail
        [Models.Store.tblPupilTuitionDetail](T1.tblPupilTuitionDetail_PupilTuitionDetail, T1.tblPupilTuitionDetail_PupilTuitionID, T1.tblPupilTuitionDetail_StartDate, T1.tblPupilTuitionDetail_EndDate, T1.tblPupilTuitionDetail_ActivityPlan, T1.tblPupilTuitionDetail_TransferredFrom)
    FROM (
        SELECT 
            T.PupilTuitionDetail AS tblPupilTuitionDetail_PupilTuitionDetail, 
            T.PupilTuitionID AS tblPupilTuitionDetail_PupilTuitionID, 
            T.StartDate AS tblPupilTuitionDetail_StartDate, 
            T.EndDate AS tblPupilTuitionDetail_EndDate, 
            T.ActivityPlan AS tblPupilTuitionDetail_ActivityPlan, 
            T.TransferredFrom AS tblPupilTuitionDetail_TransferredFrom, 
            True AS _from0
        FROM Entities.tblPupilTuitionDetails AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblQuote from Entities.tblQuotes, mapping each property
    ''' unchanged.
    ''' </summary>
    Private Function GetView124() As KeyValuePair(Of String, String)

        ' DiscountPercentage and DiscountValue are copied as stored. The view derives neither from
        ' the other and does no arithmetic, so any rule tying them together lives outside this
        ' query.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblQuote", "
    SELECT VALUE -- Constructing tblQuote
        [Models.Store.tblQuote](T1.tblQuote_Quote, T1.tblQuote_Opportunity, T1.tblQuote_CreateDate, T1.tblQuote_UserNeed, T1.tblQuote_ProposedSolution, T1.tblQuote_DiscountPercentage, T1.tblQuote_DiscountValue, T1.tblQuote_InvoiceID, T1.tblQuote_ValidTo)
    FROM (
        SELECT 
            T.Quote AS tblQuote_Quote, 
            T.Opportunity AS tblQuote_Opportunity, 
            T.CreateDate AS tblQuote_CreateDate, 
            T.UserNeed AS tblQuote_UserNeed, 
            T.ProposedSolution AS tblQuote_ProposedSolution, 
            T.DiscountPercentage AS tblQuote_DiscountPercentage, 
            T.DiscountValue AS tblQuote_DiscountValue, 
            T.InvoiceID AS tblQuote_InvoiceID, 
            T.ValidTo AS tblQuote_ValidTo, 
            True AS _from0
        FROM Entities.tblQuotes AS T
    ) AS T1")

    End Function

    ''' <summary>
    ''' Builds the view for the store set tblQuoteLine, the last view in this group, from
    ''' Entities.tblQuoteLines.
    ''' </summary>
    Private Function GetView125() As KeyValuePair(Of String, String)

        ' UnitPrice, Quantity and the discount fields pass through untouched. No line total is
        ' computed, so a view over this set yields only the stored columns, in the store type's
        ' constructor order.
        Return New KeyValuePair(Of String, String)("ModelsStoreContainer.tblQuoteLine", "
    SELECT VALUE -- Constructing tblQuoteLine
        [Models.Store.tblQuoteLine](T1.tblQuoteLine_QuoteLine, T1.tblQuoteLine_Quote, T1.tblQuoteLine_Product, T1.tblQuoteLine_Narrative, T1.tblQuoteLine_UnitPrice, T1.tblQuoteLine_DiscountPercentage, T1.tblQuoteLine_DiscountValue, T1.tblQuoteLine_Quantity)
    FROM (
        SELECT 
            T.QuoteLine AS tblQuoteLine_QuoteLine, 
            T.Quote AS tblQuoteLine_Quote, 
            T.Product AS tblQuoteLine_Product, 
            T.Narrative AS tblQuoteLine_Narrative, 
            T.UnitPrice AS tblQuoteLine_UnitPrice, 
            T.DiscountPercentage AS tblQuoteLine_DiscountPercentage, 
            T.DiscountValue AS tblQuoteLine_DiscountValue, 
            T.Quantity AS tblQuoteLine_Quantity, 
            True AS _from0
        FROM Entities.tblQuoteLines AS T
    ) AS T1")

    End Function
#End Region

End Class
End Namespace
