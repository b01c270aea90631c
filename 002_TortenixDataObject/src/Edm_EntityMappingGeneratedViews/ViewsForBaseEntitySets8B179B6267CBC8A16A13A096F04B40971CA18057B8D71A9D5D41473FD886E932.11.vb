' Supplies fifteen Entity Framework mapping views. Each view is a pair of an entity set name in
' the Entities container and an Entity SQL query that builds that entity type from the matching
' store set in ModelsStoreContainer. Every query has the same two layers: an inner SELECT renames
' each store column with a type-name prefix, and an outer SELECT VALUE passes those aliases
' positionally to the entity type constructor. The methods hold no state and do not call one
' another, so they can run in any order. The class is declared Partial, so it can have more
' members in other files. Shorter views are single multi-line literals, while the three longest
' are assembled piecewise in a StringBuilder whose fragments must join back into exact text.
Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews

Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits EntityViewContainer

    ''' <summary>
    ''' Turns each tblCourse store row into a Models.tblCourse entity. Entity SQL type constructors
    ''' bind arguments by position, so the five aliases must appear in the entity's property order.
    ''' Adding a column means adding it to both the inner SELECT and the constructor list at
    ''' matching positions.
    ''' </summary>
    Private Function GetView268() As KeyValuePair(Of String, String)
        ' The method has no branches and reads no input, so every call builds an equal pair.
        Dim result As KeyValuePair(Of String, String)
        ' The key must match the entity set name exactly, including the Entities container prefix.
        ' The value starts with a line break because VB multi-line literals keep their newlines
        ' and indentation. Entity SQL treats those as ordinary whitespace, and the double-dash
        ' text is an Entity SQL comment.
        result = New KeyValuePair(Of String, String)("Entities.tblCourses", "
    SELECT VALUE -- Constructing tblCourses
        [Models.tblCourse](T1.tblCourse_CourseId, T1.tblCourse_CourseDsc, T1.tblCourse_CourseShortDsc, T1.tblCourse_Archive, T1.tblCourse_AutoDiariseDefault)
    FROM (
        SELECT 
            T.CourseId AS tblCourse_CourseId, 
            T.CourseDsc AS tblCourse_CourseDsc, 
            T.CourseShortDsc AS tblCourse_CourseShortDsc, 
            T.Archive AS tblCourse_Archive, 
            T.AutoDiariseDefault AS tblCourse_AutoDiariseDefault, 
            True AS _from0
        FROM ModelsStoreContainer.tblCourse AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Same two-layer shape with six properties. The view reads only the tblCourseModule store set
    ''' and joins nothing, so CourseId arrives as a plain scalar column.
    ''' </summary>
    Private Function GetView269() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblCourseModules", "
    SELECT VALUE -- Constructing tblCourseModules
        [Models.tblCourseModule](T1.tblCourseModule_CourseModuleId, T1.tblCourseModule_CourseId, T1.tblCourseModule_ModuleDsc, T1.tblCourseModule_ModuleShortDsc, T1.tblCourseModule_Position, T1.tblCourseModule_DefaultActivityRate)
    FROM (
        SELECT 
            T.CourseModuleId AS tblCourseModule_CourseModuleId, 
            T.CourseId AS tblCourseModule_CourseId, 
            T.ModuleDsc AS tblCourseModule_ModuleDsc, 
            T.ModuleShortDsc AS tblCourseModule_ModuleShortDsc, 
            T.Position AS tblCourseModule_Position, 
            T.DefaultActivityRate AS tblCourseModule_DefaultActivityRate, 
            True AS _from0
        FROM ModelsStoreContainer.tblCourseModule AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Worked trace: store column T.CreditReasonDsc becomes alias tblCreditReason_CreditReasonDsc.
    ''' Then T1.tblCreditReason_CreditReasonDsc is the second constructor argument, so it fills the
    ''' entity's second property.
    ''' </summary>
    Private Function GetView270() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblCreditReasons", "
    SELECT VALUE -- Constructing tblCreditReasons
        [Models.tblCreditReason](T1.tblCreditReason_CreditReason, T1.tblCreditReason_CreditReasonDsc, T1.tblCreditReason_Archive)
    FROM (
        SELECT 
            T.CreditReason AS tblCreditReason_CreditReason, 
            T.CreditReasonDsc AS tblCreditReason_CreditReasonDsc, 
            T.Archive AS tblCreditReason_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblCreditReason AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Eleven aliases feed eleven constructor arguments. If the count differs, the constructor call
    ''' does not match the type. If two same-typed columns are swapped in only one list, their
    ''' values land in each other's properties.
    ''' </summary>
    Private Function GetView271() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblCreditTransfers", "
    SELECT VALUE -- Constructing tblCreditTransfers
        [Models.tblCreditTransfer](T1.tblCreditTransfer_TransID, T1.tblCreditTransfer_TransDate, T1.tblCreditTransfer_Bank, T1.tblCreditTransfer_AccountType, T1.tblCreditTransfer_AccountNo, T1.tblCreditTransfer_GoodsValue, T1.tblCreditTransfer_VATCode, T1.tblCreditTransfer_VATRate, T1.tblCreditTransfer_VATValue, T1.tblCreditTransfer_Narrative, T1.tblCreditTransfer_Department)
    FROM (
        SELECT 
            T.TransID AS tblCreditTransfer_TransID, 
            T.TransDate AS tblCreditTransfer_TransDate, 
            T.Bank AS tblCreditTransfer_Bank, 
            T.AccountType AS tblCreditTransfer_AccountType, 
            T.AccountNo AS tblCreditTransfer_AccountNo, 
            T.GoodsValue AS tblCreditTransfer_GoodsValue, 
            T.VATCode AS tblCreditTransfer_VATCode, 
            T.VATRate AS tblCreditTransfer_VATRate, 
            T.VATValue AS tblCreditTransfer_VATValue, 
            T.Narrative AS tblCreditTransfer_Narrative, 
            T.Department AS tblCreditTransfer_Department, 
            True AS _from0
        FROM ModelsStoreContainer.tblCreditTransfer AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' The store set here is the plural tblCurrentUsers, while most neighbouring views read
    ''' singular names such as tblCourse. The FROM clause must keep the name exactly as written.
    ''' </summary>
    Private Function GetView272() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblCurrentUsers", "
    SELECT VALUE -- Constructing tblCurrentUsers
        [Models.tblCurrentUser](T1.tblCurrentUser_MachineID, T1.tblCurrentUser_UserID, T1.tblCurrentUser_Expires, T1.tblCurrentUser_LastSyncLease, T1.tblCurrentUser_CurrentUser)
    FROM (
        SELECT 
            T.MachineID AS tblCurrentUser_MachineID, 
            T.UserID AS tblCurrentUser_UserID, 
            T.Expires AS tblCurrentUser_Expires, 
            T.LastSyncLease AS tblCurrentUser_LastSyncLease, 
            T.CurrentUser AS tblCurrentUser_CurrentUser, 
            True AS _from0
        FROM ModelsStoreContainer.tblCurrentUsers AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' TransDate comes after AccountNo here but is second in the credit transfer view. Each view
    ''' follows its own entity's property order, so an order cannot be copied from one view to
    ''' another.
    ''' </summary>
    Private Function GetView273() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDebitTransfers", "
    SELECT VALUE -- Constructing tblDebitTransfers
        [Models.tblDebitTransfer](T1.tblDebitTransfer_TransID, T1.tblDebitTransfer_Bank, T1.tblDebitTransfer_AccountType, T1.tblDebitTransfer_AccountNo, T1.tblDebitTransfer_TransDate, T1.tblDebitTransfer_TransValue, T1.tblDebitTransfer_Narrative)
    FROM (
        SELECT 
            T.TransID AS tblDebitTransfer_TransID, 
            T.Bank AS tblDebitTransfer_Bank, 
            T.AccountType AS tblDebitTransfer_AccountType, 
            T.AccountNo AS tblDebitTransfer_AccountNo, 
            T.TransDate AS tblDebitTransfer_TransDate, 
            T.TransValue AS tblDebitTransfer_TransValue, 
            T.Narrative AS tblDebitTransfer_Narrative, 
            True AS _from0
        FROM ModelsStoreContainer.tblDebitTransfer AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' This store set is also plural (tblDebtorsLetters). Its eight columns map one-to-one onto the
    ''' entity in the order shown.
    ''' </summary>
    Private Function GetView274() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDebtorsLetters", "
    SELECT VALUE -- Constructing tblDebtorsLetters
        [Models.tblDebtorsLetter](T1.tblDebtorsLetter_DebtorsLetter, T1.tblDebtorsLetter_TransType, T1.tblDebtorsLetter_TransID, T1.tblDebtorsLetter_TransLineNo, T1.tblDebtorsLetter_LetterNo, T1.tblDebtorsLetter_Status, T1.tblDebtorsLetter_LetterDate, T1.tblDebtorsLetter_BillingType)
    FROM (
        SELECT 
            T.DebtorsLetter AS tblDebtorsLetter_DebtorsLetter, 
            T.TransType AS tblDebtorsLetter_TransType, 
            T.TransID AS tblDebtorsLetter_TransID, 
            T.TransLineNo AS tblDebtorsLetter_TransLineNo, 
            T.LetterNo AS tblDebtorsLetter_LetterNo, 
            T.Status AS tblDebtorsLetter_Status, 
            T.LetterDate AS tblDebtorsLetter_LetterDate, 
            T.BillingType AS tblDebtorsLetter_BillingType, 
            True AS _from0
        FROM ModelsStoreContainer.tblDebtorsLetters AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' DepartmentShortDsc comes last, after Archive, so the positional order follows neither
    ''' meaning nor the alphabet. Keep the inner and outer lists aligned when editing.
    ''' </summary>
    Private Function GetView275() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDepartments", "
    SELECT VALUE -- Constructing tblDepartments
        [Models.tblDepartment](T1.tblDepartment_Department, T1.tblDepartment_DepartmentDsc, T1.tblDepartment_FinancialCode, T1.tblDepartment_Archive, T1.tblDepartment_DepartmentShortDsc)
    FROM (
        SELECT 
            T.Department AS tblDepartment_Department, 
            T.DepartmentDsc AS tblDepartment_DepartmentDsc, 
            T.FinancialCode AS tblDepartment_FinancialCode, 
            T.Archive AS tblDepartment_Archive, 
            T.DepartmentShortDsc AS tblDepartment_DepartmentShortDsc, 
            True AS _from0
        FROM ModelsStoreContainer.tblDepartment AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' The key uses the set name tblDiaries, while the constructor and the FROM clause use the
    ''' singular tblDiary. The set name and the type name must each stay in its own place.
    ''' </summary>
    Private Function GetView276() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDiaries", "
    SELECT VALUE -- Constructing tblDiaries
        [Models.tblDiary](T1.tblDiary_DiaryID, T1.tblDiary_DiaryEventID, T1.tblDiary_SessionNo, T1.tblDiary_StartDateTime, T1.tblDiary_Duration, T1.tblDiary_Description, T1.tblDiary_Reminder)
    FROM (
        SELECT 
            T.DiaryID AS tblDiary_DiaryID, 
            T.DiaryEventID AS tblDiary_DiaryEventID, 
            T.SessionNo AS tblDiary_SessionNo, 
            T.StartDateTime AS tblDiary_StartDateTime, 
            T.Duration AS tblDiary_Duration, 
            T.Description AS tblDiary_Description, 
            T.Reminder AS tblDiary_Reminder, 
            True AS _from0
        FROM ModelsStoreContainer.tblDiary AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Ten properties, read from a single store set with no filter. Every row of tblDiaryActivity
    ''' becomes one entity.
    ''' </summary>
    Private Function GetView277() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryActivities", "
    SELECT VALUE -- Constructing tblDiaryActivities
        [Models.tblDiaryActivity](T1.tblDiaryActivity_DiaryActivityID, T1.tblDiaryActivity_DiaryID, T1.tblDiaryActivity_SessionMakeUpNo, T1.tblDiaryActivity_StartDateTime, T1.tblDiaryActivity_Duration, T1.tblDiaryActivity_ChargeableDuration, T1.tblDiaryActivity_CentreRoom, T1.tblDiaryActivity_BillingStatus, T1.tblDiaryActivity_TaskResult, T1.tblDiaryActivity_Notes)
    FROM (
        SELECT 
            T.DiaryActivityID AS tblDiaryActivity_DiaryActivityID, 
            T.DiaryID AS tblDiaryActivity_DiaryID, 
            T.SessionMakeUpNo AS tblDiaryActivity_SessionMakeUpNo, 
            T.StartDateTime AS tblDiaryActivity_StartDateTime, 
            T.Duration AS tblDiaryActivity_Duration, 
            T.ChargeableDuration AS tblDiaryActivity_ChargeableDuration, 
            T.CentreRoom AS tblDiaryActivity_CentreRoom, 
            T.BillingStatus AS tblDiaryActivity_BillingStatus, 
            T.TaskResult AS tblDiaryActivity_TaskResult, 
            T.Notes AS tblDiaryActivity_Notes, 
            True AS _from0
        FROM ModelsStoreContainer.tblDiaryActivity AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Fourteen properties, the largest view here still written as one literal. Its recurrence
    ''' columns are copied through unchanged, like every other column.
    ''' </summary>
    Private Function GetView278() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryEvents", "
    SELECT VALUE -- Constructing tblDiaryEvents
        [Models.tblDiaryEvent](T1.tblDiaryEvent_DiaryEventID, T1.tblDiaryEvent_DiaryEventType, T1.tblDiaryEvent_ParentDiaryEventID, T1.tblDiaryEvent_Subject, T1.tblDiaryEvent_OwnerID, T1.tblDiaryEvent_PreventConflict, T1.tblDiaryEvent_RecurrenceStartDate, T1.tblDiaryEvent_RecurrenceEndType, T1.tblDiaryEvent_RecurrenceEndDate, T1.tblDiaryEvent_RecurrenceType, T1.tblDiaryEvent_RecurrencePeriod, T1.tblDiaryEvent_RecurrenceDayPattern, T1.tblDiaryEvent_RecurrenceDay, T1.tblDiaryEvent_RecurrenceRepeat)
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
        FROM ModelsStoreContainer.tblDiaryEvent AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Builds the same kind of query as the literal-based methods, but from many short fragments
    ''' appended in order. The split points fall at arbitrary characters, often inside identifiers,
    ''' so a fragment only makes sense once all of them are joined. The set has twenty-two
    ''' properties.
    ''' </summary>
    Private Function GetView279() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' The 2617 passed to the constructor is only the builder's starting capacity. Longer text
        ' makes the builder grow, and shorter text leaves spare room, so editing the query does
        ' not require changing this number.
        Dim builder As New System.Text.StringBuilder(2617)
        ' Example: this fragment ends with "[Models.tblD" and the next begins with
        ' "iaryEventActivity]", which join to "[Models.tblDiaryEventActivity]". Adding or trimming
        ' a character at any boundary corrupts the name it splits.
        builder.Append("
    SELECT VALUE -- Constructing tblDiaryEventActivities
        [Models.tblD")
        builder.Append("iaryEventActivity](T1.tblDiaryEventActivity_DiaryEventActivityID, T1.tblDiaryEve")
        builder.Append("ntActivity_DiaryEventID, T1.tblDiaryEventActivity_CourseModule, T1.tblDiaryEvent")
        builder.Append("Activity_BillingContactID, T1.tblDiaryEventActivity_Activity, T1.tblDiaryEventAc")
        builder.Append("tivity_ChargeBasis, T1.tblDiaryEventActivity_BillingType, T1.tblDiaryEventActivi")
        builder.Append("ty_DynamicDuration, T1.tblDiaryEventActivity_CustomerOrderNo, T1.tblDiaryEventAc")
        builder.Append("tivity_PublishOnLine, T1.tblDiaryEventActivity_ActivityRate1, T1.tblDiaryEventAc")
        builder.Append("tivity_ActivityRate2, T1.tblDiaryEventActivity_ActivityRate3, T1.tblDiaryEventAc")
        builder.Append("tivity_ActivityRate4, T1.tblDiaryEventActivity_YearGroup, T1.tblDiaryEventActivi")
        builder.Append("ty_RemindOwner, T1.tblDiaryEventActivity_RemindTeachers, T1.tblDiaryEventActivit")
        builder.Append("y_RemindPupils, T1.tblDiaryEventActivity_RemindParents, T1.tblDiaryEventActivity")
        builder.Append("_RemindBefore, T1.tblDiaryEventActivity_FillType, T1.tblDiaryEventActivity_MaxSe")
        ' One fragment closes the constructor argument list and opens the inner SELECT. The
        ' embedded newlines only separate clauses.
        builder.Append("ssions)
    FROM (
        SELECT 
            T.DiaryEventActivityID AS tblD")
        builder.Append("iaryEventActivity_DiaryEventActivityID, 
            T.DiaryEventID AS tblDiary")
        builder.Append("EventActivity_DiaryEventID, 
            T.CourseModule AS tblDiaryEventActivit")
        builder.Append("y_CourseModule, 
            T.BillingContactID AS tblDiaryEventActivity_Billin")
        builder.Append("gContactID, 
            T.Activity AS tblDiaryEventActivity_Activity, 
      ")
        ' These leading spaces continue the indentation begun by the previous fragment's trailing
        ' spaces. Whitespace between tokens does not change how the query parses.
        builder.Append("      T.ChargeBasis AS tblDiaryEventActivity_ChargeBasis, 
            T.Billin")
        builder.Append("gType AS tblDiaryEventActivity_BillingType, 
            T.DynamicDuration AS t")
        builder.Append("blDiaryEventActivity_DynamicDuration, 
            T.CustomerOrderNo AS tblDiar")
        builder.Append("yEventActivity_CustomerOrderNo, 
            T.PublishOnLine AS tblDiaryEventAc")
        builder.Append("tivity_PublishOnLine, 
            T.ActivityRate1 AS tblDiaryEventActivity_Act")
        builder.Append("ivityRate1, 
            T.ActivityRate2 AS tblDiaryEventActivity_ActivityRate2")
        builder.Append(", 
            T.ActivityRate3 AS tblDiaryEventActivity_ActivityRate3, 
      ")
        builder.Append("      T.ActivityRate4 AS tblDiaryEventActivity_ActivityRate4, 
            T.Ye")
        builder.Append("arGroup AS tblDiaryEventActivity_YearGroup, 
            T.RemindOwner AS tblDi")
        builder.Append("aryEventActivity_RemindOwner, 
            T.RemindTeachers AS tblDiaryEventAct")
        builder.Append("ivity_RemindTeachers, 
            T.RemindPupils AS tblDiaryEventActivity_Remi")
        builder.Append("ndPupils, 
            T.RemindParents AS tblDiaryEventActivity_RemindParents, ")
        builder.Append("
            T.RemindBefore AS tblDiaryEventActivity_RemindBefore, 
          ")
        builder.Append("  T.FillType AS tblDiaryEventActivity_FillType, 
            T.MaxSessions AS t")
        ' The closing fragments carry the constant column, the FROM keyword and the start of the
        ' store container name, which finishes in the last Append.
        builder.Append("blDiaryEventActivity_MaxSessions, 
            True AS _from0
        FROM Mod")
        builder.Append("elsStoreContainer.tblDiaryEventActivity AS T
    ) AS T1")
        ' ToString runs once, after the final Append, so the value holds the whole query. The key
        ' is the plural set name, while the constructor uses the singular type name.
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryEventActivities", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Same piecewise construction for twenty-five properties. The constructor list and the inner
    ''' SELECT are each split across many fragments, with the same boundary rules as the view above.
    ''' </summary>
    Private Function GetView280() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' 2444 is again only an initial capacity and sets no limit on the text.
        Dim builder As New System.Text.StringBuilder(2444)
        builder.Append("
    SELECT VALUE -- Constructing tblDiaryPupils
        [Models.tblDiaryPupil")
        builder.Append("](T1.tblDiaryPupil_DiaryPupilID, T1.tblDiaryPupil_DiaryActivityID, T1.tblDiaryPu")
        builder.Append("pil_PupilPathID, T1.tblDiaryPupil_SessionNo, T1.tblDiaryPupil_SessionMakeUpNo, T")
        ' This fragment ends in "T" and the next starts with "1.tblDiaryPupil_ContactID", so the
        ' alias T1 itself spans a boundary.
        builder.Append("1.tblDiaryPupil_Offset, T1.tblDiaryPupil_Duration, T1.tblDiaryPupil_ContactID, T")
        builder.Append("1.tblDiaryPupil_BillingStatus, T1.tblDiaryPupil_Notes, T1.tblDiaryPupil_Registry")
        builder.Append("Key, T1.tblDiaryPupil_PupilBillingPeriod, T1.tblDiaryPupil_TeachingGroup, T1.tbl")
        builder.Append("DiaryPupil_Assessment, T1.tblDiaryPupil_Subject, T1.tblDiaryPupil_ActivityRate, ")
        builder.Append("T1.tblDiaryPupil_Debtor, T1.tblDiaryPupil_Remission, T1.tblDiaryPupil_Subsidy, T")
        builder.Append("1.tblDiaryPupil_UnaccompaniedLeaver, T1.tblDiaryPupil_PreviousExperience, T1.tbl")
        builder.Append("DiaryPupil_StartingLevel, T1.tblDiaryPupil_RequiresAssessment, T1.tblDiaryPupil_")
        builder.Append("CoachRoute, T1.tblDiaryPupil_CoachRouteStop)
    FROM (
        SELECT 
     ")
        builder.Append("       T.DiaryPupilID AS tblDiaryPupil_DiaryPupilID, 
            T.DiaryActivi")
        builder.Append("tyID AS tblDiaryPupil_DiaryActivityID, 
            T.PupilPathID AS tblDiaryPu")
        builder.Append("pil_PupilPathID, 
            T.SessionNo AS tblDiaryPupil_SessionNo, 
       ")
        builder.Append("     T.SessionMakeUpNo AS tblDiaryPupil_SessionMakeUpNo, 
            T.Offset ")
        ' The space before AS sits at the end of the previous fragment ("T.Offset "). Losing it
        ' would fuse the text into "OffsetAS" and break the query.
        builder.Append("AS tblDiaryPupil_Offset, 
            T.Duration AS tblDiaryPupil_Duration, 
 ")
        builder.Append("           T.ContactID AS tblDiaryPupil_ContactID, 
            T.BillingStatus")
        builder.Append(" AS tblDiaryPupil_BillingStatus, 
            T.Notes AS tblDiaryPupil_Notes, 
")
        builder.Append("            T.RegistryKey AS tblDiaryPupil_RegistryKey, 
            T.PupilBi")
        builder.Append("llingPeriod AS tblDiaryPupil_PupilBillingPeriod, 
            T.TeachingGroup A")
        builder.Append("S tblDiaryPupil_TeachingGroup, 
            T.Assessment AS tblDiaryPupil_Asses")
        builder.Append("sment, 
            T.Subject AS tblDiaryPupil_Subject, 
            T.Activit")
        builder.Append("yRate AS tblDiaryPupil_ActivityRate, 
            T.Debtor AS tblDiaryPupil_Deb")
        builder.Append("tor, 
            T.Remission AS tblDiaryPupil_Remission, 
            T.Subsi")
        builder.Append("dy AS tblDiaryPupil_Subsidy, 
            T.UnaccompaniedLeaver AS tblDiaryPupi")
        builder.Append("l_UnaccompaniedLeaver, 
            T.PreviousExperience AS tblDiaryPupil_Previ")
        builder.Append("ousExperience, 
            T.StartingLevel AS tblDiaryPupil_StartingLevel, 
 ")
        builder.Append("           T.RequiresAssessment AS tblDiaryPupil_RequiresAssessment, 
         ")
        ' The last two store columns close the property list. Their aliases must stay the final
        ' two constructor arguments, in this same order.
        builder.Append("   T.CoachRoute AS tblDiaryPupil_CoachRoute, 
            T.CoachRouteStop AS t")
        builder.Append("blDiaryPupil_CoachRouteStop, 
            True AS _from0
        FROM ModelsSt")
        builder.Append("oreContainer.tblDiaryPupil AS T
    ) AS T1")
        ' The key is tblDiaryPupils, while the type and store set are the singular tblDiaryPupil.
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryPupils", builder.ToString())
        Return result
    End Function
    ''' <summary>
    ''' Nineteen properties written as one literal. Whether a view uses a literal or a builder has
    ''' no effect on the resulting text, only on how it is produced.
    ''' </summary>
    Private Function GetView281() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryTeachers", "
    SELECT VALUE -- Constructing tblDiaryTeachers
        [Models.tblDiaryTeacher](T1.tblDiaryTeacher_DiaryTeacherID, T1.tblDiaryTeacher_DiaryActivityID, T1.tblDiaryTeacher_SessionNo, T1.tblDiaryTeacher_SessionMakeUpNo, T1.tblDiaryTeacher_StartDateTime, T1.tblDiaryTeacher_Duration, T1.tblDiaryTeacher_TeacherID, T1.tblDiaryTeacher_EntryType, T1.tblDiaryTeacher_TravelMileage, T1.tblDiaryTeacher_PaymentType, T1.tblDiaryTeacher_PayScale, T1.tblDiaryTeacher_PayScalePoint, T1.tblDiaryTeacher_TaskResult, T1.tblDiaryTeacher_AdhocPayment, T1.tblDiaryTeacher_ExpensePayment, T1.tblDiaryTeacher_PayAuthorizedBy, T1.tblDiaryTeacher_PayAuthorizedDate, T1.tblDiaryTeacher_PayClaimProcessed, T1.tblDiaryTeacher_Description)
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
        FROM ModelsStoreContainer.tblDiaryTeacher AS T
    ) AS T1")
        Return result
    End Function
    ''' <summary>
    ''' Eighteen properties, built piecewise. The first fragment ends with "[Models.tb" and the
    ''' second restarts with "lDiaryTeacherActivity]".
    ''' </summary>
    Private Function GetView282() As KeyValuePair(Of String, String)
        Dim result As KeyValuePair(Of String, String)
        ' 2309 is the starting capacity only; the builder grows if the joined text is longer.
        Dim builder As New System.Text.StringBuilder(2309)
        builder.Append("
    SELECT VALUE -- Constructing tblDiaryTeacherActivities
        [Models.tb")
        builder.Append("lDiaryTeacherActivity](T1.tblDiaryTeacherActivity_DiaryTeacherActivityID, T1.tbl")
        builder.Append("DiaryTeacherActivity_StartDateTime, T1.tblDiaryTeacherActivity_EndDateTime, T1.t")
        builder.Append("blDiaryTeacherActivity_Duration, T1.tblDiaryTeacherActivity_TravelTime, T1.tblDi")
        builder.Append("aryTeacherActivity_TravelMileage, T1.tblDiaryTeacherActivity_TeacherContractLine")
        builder.Append("Detail, T1.tblDiaryTeacherActivity_TaskResult, T1.tblDiaryTeacherActivity_Modifi")
        builder.Append("ed, T1.tblDiaryTeacherActivity_Confirmed, T1.tblDiaryTeacherActivity_PayAuthoriz")
        builder.Append("edBy, T1.tblDiaryTeacherActivity_PayAuthorizedDate, T1.tblDiaryTeacherActivity_P")
        builder.Append("ayClaimProcessed, T1.tblDiaryTeacherActivity_SessionNo, T1.tblDiaryTeacherActivi")
        builder.Append("ty_SessionMakeUpNo, T1.tblDiaryTeacherActivity_OrgDuration, T1.tblDiaryTeacherAc")
        ' The constructor list closes and "FROM (" opens the subquery. The next fragment continues
        ' with indentation and then SELECT.
        builder.Append("tivity_OrgStartDateTime, T1.tblDiaryTeacherActivity_DiaryVenueId)
    FROM (
 ")
        builder.Append("       SELECT 
            T.DiaryTeacherActivityID AS tblDiaryTeacherActivity_")
        builder.Append("DiaryTeacherActivityID, 
            T.StartDateTime AS tblDiaryTeacherActivity")
        builder.Append("_StartDateTime, 
            T.EndDateTime AS tblDiaryTeacherActivity_EndDateTi")
        builder.Append("me, 
            T.Duration AS tblDiaryTeacherActivity_Duration, 
            ")
        builder.Append("T.TravelTime AS tblDiaryTeacherActivity_TravelTime, 
            T.TravelMileag")
        builder.Append("e AS tblDiaryTeacherActivity_TravelMileage, 
            T.TeacherContractLineD")
        builder.Append("etail AS tblDiaryTeacherActivity_TeacherContractLineDetail, 
            T.Task")
        builder.Append("Result AS tblDiaryTeacherActivity_TaskResult, 
            T.Modified AS tblDia")
        builder.Append("ryTeacherActivity_Modified, 
            T.Confirmed AS tblDiaryTeacherActivity")
        builder.Append("_Confirmed, 
            T.PayAuthorizedBy AS tblDiaryTeacherActivity_PayAuthor")
        builder.Append("izedBy, 
            T.PayAuthorizedDate AS tblDiaryTeacherActivity_PayAuthoriz")
        builder.Append("edDate, 
            T.PayClaimProcessed AS tblDiaryTeacherActivity_PayClaimPro")
        builder.Append("cessed, 
            T.SessionNo AS tblDiaryTeacherActivity_SessionNo, 
      ")
        builder.Append("      T.SessionMakeUpNo AS tblDiaryTeacherActivity_SessionMakeUpNo, 
          ")
        builder.Append("  T.OrgDuration AS tblDiaryTeacherActivity_OrgDuration, 
            T.OrgStart")
        builder.Append("DateTime AS tblDiaryTeacherActivity_OrgStartDateTime, 
            T.DiaryVenue")
        builder.Append("Id AS tblDiaryTeacherActivity_DiaryVenueId, 
            True AS _from0
      ")
        ' The FROM keyword was split from its preceding spaces at the boundary. This last fragment
        ' names the store set and closes the subquery alias T1.
        builder.Append("  FROM ModelsStoreContainer.tblDiaryTeacherActivity AS T
    ) AS T1")
        ' The builder's text becomes the value only after all fragments are appended. The key uses
        ' the plural set name tblDiaryTeacherActivities.
        result = New KeyValuePair(Of String, String)("Entities.tblDiaryTeacherActivities", builder.ToString())
        Return result
    End Function

End Class
End Namespace
