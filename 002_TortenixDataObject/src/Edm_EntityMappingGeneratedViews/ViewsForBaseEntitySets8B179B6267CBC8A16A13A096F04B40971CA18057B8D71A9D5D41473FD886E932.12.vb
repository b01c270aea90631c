' Supplies Entity Framework mapping views, one per entity set, through a class derived from the
' framework's EntityViewContainer. Each GetView function returns a KeyValuePair. Its key names an
' entity set in the Entities container, and its value is an Entity SQL query that reads one table
' of ModelsStoreContainer and builds a Models entity from each row. Data takes one path in every
' query: the inner SELECT renames each store column T.X to an alias such as tblExpense_X, and the
' outer SELECT VALUE passes those aliases, in order, to the entity type constructor. The functions
' share no state and may be called in any order, and each builds a new pair on every call.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Maps the tblExpenses set onto store table tblExpense. Entity SQL binds type-constructor
        ''' arguments by position to the entity type's declared properties, so Expense, ExpenseDsc,
        ''' VATCode and Archive must stay in that order. Swapping two of them would feed each value
        ''' to the other's property.
        ''' </summary>
        Private Function GetView303() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            ' KeyValuePair is a Structure, so Return hands the caller its own copy and nothing is
            ' kept between calls.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The literal spans several lines, and the break after "-- Constructing tblExpenses"
            ' is required. In Entity SQL, -- starts a comment that runs to the end of the line, so
            ' joining the lines would comment out the constructor and the FROM clause.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblExpenses", "
    SELECT VALUE -- Constructing tblExpenses
        [Models.tblExpense](T1.tblExpense_Expense, T1.tblExpense_ExpenseDsc, T1.tblExpense_VATCode, T1.tblExpense_Archive)
    FROM (
        SELECT 
            T.Expense AS tblExpense_Expense, 
            T.ExpenseDsc AS tblExpense_ExpenseDsc, 
            T.VATCode AS tblExpense_VATCode, 
            T.Archive AS tblExpense_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblExpense AS T
    ) AS T1")
            ' The key is the container-qualified set name and the value is the whole query text,
            ' leading line break and indentation included; that whitespace does not change the
            ' query.
            Return result
        End Function
        
        ''' <summary>
        ''' Same shape for tblExternalBadDebts over table tblExternalBadDebt, with thirteen columns.
        ''' The inner alias list and the constructor argument list must name the same thirteen
        ''' aliases. A column added to only one side leaves either a constructor argument with no
        ''' source or an alias that nothing reads.
        ''' </summary>
        Private Function GetView304() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key uses the plural set name tblExternalBadDebts while FROM reads the singular
            ' table tblExternalBadDebt. Renaming the set changes only the key, and renaming the
            ' table changes only the FROM clause.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblExternalBadDebts", "
    SELECT VALUE -- Constructing tblExternalBadDebts
        [Models.tblExternalBadDebt](T1.tblExternalBadDebt_ExternalBadDebt, T1.tblExternalBadDebt_Debtor, T1.tblExternalBadDebt_CustomerName, T1.tblExternalBadDebt_CustomerNumber, T1.tblExternalBadDebt_ProfileClass, T1.tblExternalBadDebt_TrxNumber, T1.tblExternalBadDebt_TrxDate, T1.tblExternalBadDebt_LCCAgingBucket, T1.tblExternalBadDebt_AmountDueOriginal, T1.tblExternalBadDebt_AmountDueRemaining, T1.tblExternalBadDebt_BatchNo, T1.tblExternalBadDebt_CreatedDate, T1.tblExternalBadDebt_ModifiedDate)
    FROM (
        SELECT 
            T.ExternalBadDebt AS tblExternalBadDebt_ExternalBadDebt, 
            T.Debtor AS tblExternalBadDebt_Debtor, 
            T.CustomerName AS tblExternalBadDebt_CustomerName, 
            T.CustomerNumber AS tblExternalBadDebt_CustomerNumber, 
            T.ProfileClass AS tblExternalBadDebt_ProfileClass, 
            T.TrxNumber AS tblExternalBadDebt_TrxNumber, 
            T.TrxDate AS tblExternalBadDebt_TrxDate, 
            T.LCCAgingBucket AS tblExternalBadDebt_LCCAgingBucket, 
            T.AmountDueOriginal AS tblExternalBadDebt_AmountDueOriginal, 
            T.AmountDueRemaining AS tblExternalBadDebt_AmountDueRemaining, 
            T.BatchNo AS tblExternalBadDebt_BatchNo, 
            T.CreatedDate AS tblExternalBadDebt_CreatedDate, 
            T.ModifiedDate AS tblExternalBadDebt_ModifiedDate, 
            True AS _from0
        FROM ModelsStoreContainer.tblExternalBadDebt AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblFaculties onto table tblFaculty using three columns: the key Faculty, its
        ''' description FacultyDsc and the Archive value.
        ''' </summary>
        Private Function GetView305() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Trace: store column T.FacultyDsc is renamed to tblFaculty_FacultyDsc, read back as
            ' T1.tblFaculty_FacultyDsc, and passed as the second constructor argument. It
            ' therefore fills the second declared property of Models.tblFaculty.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblFaculties", "
    SELECT VALUE -- Constructing tblFaculties
        [Models.tblFaculty](T1.tblFaculty_Faculty, T1.tblFaculty_FacultyDsc, T1.tblFaculty_Archive)
    FROM (
        SELECT 
            T.Faculty AS tblFaculty_Faculty, 
            T.FacultyDsc AS tblFaculty_FacultyDsc, 
            T.Archive AS tblFaculty_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblFaculty AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblFunctionLogs onto table tblFunctionLog. FunctionLogID, FunctionKey, UserID and
        ''' FunctionCount are copied as stored; no counting or grouping happens in the view.
        ''' </summary>
        Private Function GetView306() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The alias prefix is the type name tblFunctionLog_, not the set name
            ' tblFunctionLogs_. The outer constructor list must use exactly the same spelling,
            ' because the outer query can see only the aliases.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblFunctionLogs", "
    SELECT VALUE -- Constructing tblFunctionLogs
        [Models.tblFunctionLog](T1.tblFunctionLog_FunctionLogID, T1.tblFunctionLog_FunctionKey, T1.tblFunctionLog_UserID, T1.tblFunctionLog_FunctionCount)
    FROM (
        SELECT 
            T.FunctionLogID AS tblFunctionLog_FunctionLogID, 
            T.FunctionKey AS tblFunctionLog_FunctionKey, 
            T.UserID AS tblFunctionLog_UserID, 
            T.FunctionCount AS tblFunctionLog_FunctionCount, 
            True AS _from0
        FROM ModelsStoreContainer.tblFunctionLog AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblFundings onto table tblFunding. FundingShortDsc comes after Archive in both
        ''' lists, which follows the property order of Models.tblFunding rather than keeping the two
        ''' descriptions together.
        ''' </summary>
        Private Function GetView307() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Moving FundingShortDsc next to FundingDsc in only the constructor list would hand
            ' the Archive value to the short-description argument.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblFundings", "
    SELECT VALUE -- Constructing tblFundings
        [Models.tblFunding](T1.tblFunding_Funding, T1.tblFunding_FundingDsc, T1.tblFunding_Archive, T1.tblFunding_FundingShortDsc)
    FROM (
        SELECT 
            T.Funding AS tblFunding_Funding, 
            T.FundingDsc AS tblFunding_FundingDsc, 
            T.Archive AS tblFunding_Archive, 
            T.FundingShortDsc AS tblFunding_FundingShortDsc, 
            True AS _from0
        FROM ModelsStoreContainer.tblFunding AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGenres onto table tblGenre, reading Position as its fourth column. Rows come
        ''' back in no particular order, because the view has no ORDER BY; any ordering by Position
        ''' must be applied by the query that uses the set.
        ''' </summary>
        Private Function GetView308() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGenres", "
    SELECT VALUE -- Constructing tblGenres
        [Models.tblGenre](T1.tblGenre_Genre, T1.tblGenre_GenreDsc, T1.tblGenre_Archive, T1.tblGenre_Position)
    FROM (
        SELECT 
            T.Genre AS tblGenre_Genre, 
            T.GenreDsc AS tblGenre_GenreDsc, 
            T.Archive AS tblGenre_Archive, 
            T.Position AS tblGenre_Position, 
            True AS _from0
        FROM ModelsStoreContainer.tblGenre AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovCompositions onto table tblGovComposition with five columns, among them
        ''' SchoolID, GovType, Voting and NumberOfGovernors.
        ''' </summary>
        Private Function GetView309() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' GovType and SchoolID are copied as plain column values. No join to tblGovType or any
            ' other table happens here, so each view reads exactly one store table.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovCompositions", "
    SELECT VALUE -- Constructing tblGovCompositions
        [Models.tblGovComposition](T1.tblGovComposition_GovComposition, T1.tblGovComposition_SchoolID, T1.tblGovComposition_GovType, T1.tblGovComposition_Voting, T1.tblGovComposition_NumberOfGovernors)
    FROM (
        SELECT 
            T.GovComposition AS tblGovComposition_GovComposition, 
            T.SchoolID AS tblGovComposition_SchoolID, 
            T.GovType AS tblGovComposition_GovType, 
            T.Voting AS tblGovComposition_Voting, 
            T.NumberOfGovernors AS tblGovComposition_NumberOfGovernors, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovComposition AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovDisclosureDocs onto table tblGovDisclosureDoc with eight columns. Five of
        ''' them are dates: DateRequested, DateCleared, DateExpires, DateReceived and DateChase.
        ''' Because they sit next to each other, a swap between them stays type-compatible and would
        ''' pass unnoticed, so their order needs extra care.
        ''' </summary>
        Private Function GetView310() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' GovDisclosureDocType and Governor are read as raw column values. Linking them to
            ' tblGovDisclosureDocTypes or to governor rows is left to the queries that use this
            ' set.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovDisclosureDocs", "
    SELECT VALUE -- Constructing tblGovDisclosureDocs
        [Models.tblGovDisclosureDoc](T1.tblGovDisclosureDoc_GovDisclosureDoc, T1.tblGovDisclosureDoc_GovDisclosureDocType, T1.tblGovDisclosureDoc_Governor, T1.tblGovDisclosureDoc_DateRequested, T1.tblGovDisclosureDoc_DateCleared, T1.tblGovDisclosureDoc_DateExpires, T1.tblGovDisclosureDoc_DateReceived, T1.tblGovDisclosureDoc_DateChase)
    FROM (
        SELECT 
            T.GovDisclosureDoc AS tblGovDisclosureDoc_GovDisclosureDoc, 
            T.GovDisclosureDocType AS tblGovDisclosureDoc_GovDisclosureDocType, 
            T.Governor AS tblGovDisclosureDoc_Governor, 
            T.DateRequested AS tblGovDisclosureDoc_DateRequested, 
            T.DateCleared AS tblGovDisclosureDoc_DateCleared, 
            T.DateExpires AS tblGovDisclosureDoc_DateExpires, 
            T.DateReceived AS tblGovDisclosureDoc_DateReceived, 
            T.DateChase AS tblGovDisclosureDoc_DateChase, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovDisclosureDoc AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovDisclosureDocTypes onto table tblGovDisclosureDocType with five columns,
        ''' including the name, the description and GovDocumentTypeImage.
        ''' </summary>
        Private Function GetView311() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' GovDocumentTypeImage passes through the inner SELECT unchanged like any other
            ' column; the view applies no conversion to it.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovDisclosureDocTypes", "
    SELECT VALUE -- Constructing tblGovDisclosureDocTypes
        [Models.tblGovDisclosureDocType](T1.tblGovDisclosureDocType_GovDisclosureDocType, T1.tblGovDisclosureDocType_GovDisclosureDocTypeDsc, T1.tblGovDisclosureDocType_GovDisclosureDocTypeName, T1.tblGovDisclosureDocType_GovDocumentTypeImage, T1.tblGovDisclosureDocType_Archive)
    FROM (
        SELECT 
            T.GovDisclosureDocType AS tblGovDisclosureDocType_GovDisclosureDocType, 
            T.GovDisclosureDocTypeDsc AS tblGovDisclosureDocType_GovDisclosureDocTypeDsc, 
            T.GovDisclosureDocTypeName AS tblGovDisclosureDocType_GovDisclosureDocTypeName, 
            T.GovDocumentTypeImage AS tblGovDisclosureDocType_GovDocumentTypeImage, 
            T.Archive AS tblGovDisclosureDocType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovDisclosureDocType AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovFinishReasons onto table tblGovFinishReason with the three columns used by
        ''' the other lookup-style tables: the key, its Dsc text and Archive.
        ''' </summary>
        Private Function GetView312() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovFinishReasons", "
    SELECT VALUE -- Constructing tblGovFinishReasons
        [Models.tblGovFinishReason](T1.tblGovFinishReason_GovFinishReason, T1.tblGovFinishReason_GovFinishReasonDsc, T1.tblGovFinishReason_Archive)
    FROM (
        SELECT 
            T.GovFinishReason AS tblGovFinishReason_GovFinishReason, 
            T.GovFinishReasonDsc AS tblGovFinishReason_GovFinishReasonDsc, 
            T.Archive AS tblGovFinishReason_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovFinishReason AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovMeetings onto table tblGovMeeting with six columns. StartDateTime and
        ''' Duration are kept as separate stored values, and no end time is derived from them in the
        ''' view.
        ''' </summary>
        Private Function GetView313() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' SchoolID is the second constructor argument here but the second of five in
            ' tblGovCompositions. Each view follows its own entity type's property order, so
            ' positions cannot be copied between views.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovMeetings", "
    SELECT VALUE -- Constructing tblGovMeetings
        [Models.tblGovMeeting](T1.tblGovMeeting_GovMeeting, T1.tblGovMeeting_SchoolID, T1.tblGovMeeting_Title, T1.tblGovMeeting_StartDateTime, T1.tblGovMeeting_Duration, T1.tblGovMeeting_Location)
    FROM (
        SELECT 
            T.GovMeeting AS tblGovMeeting_GovMeeting, 
            T.SchoolID AS tblGovMeeting_SchoolID, 
            T.Title AS tblGovMeeting_Title, 
            T.StartDateTime AS tblGovMeeting_StartDateTime, 
            T.Duration AS tblGovMeeting_Duration, 
            T.Location AS tblGovMeeting_Location, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovMeeting AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovMeetingAttendees onto table tblGovMeetingAttendee. GovMeeting and Governor
        ''' are read as plain columns beside the Attended value, and no other table is consulted.
        ''' </summary>
        Private Function GetView314() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovMeetingAttendees", "
    SELECT VALUE -- Constructing tblGovMeetingAttendees
        [Models.tblGovMeetingAttendee](T1.tblGovMeetingAttendee_GovMeetingAttendee, T1.tblGovMeetingAttendee_GovMeeting, T1.tblGovMeetingAttendee_Governor, T1.tblGovMeetingAttendee_Attended)
    FROM (
        SELECT 
            T.GovMeetingAttendee AS tblGovMeetingAttendee_GovMeetingAttendee, 
            T.GovMeeting AS tblGovMeetingAttendee_GovMeeting, 
            T.Governor AS tblGovMeetingAttendee_Governor, 
            T.Attended AS tblGovMeetingAttendee_Attended, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovMeetingAttendee AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovPositions onto table tblGovPosition using its key, its description and
        ''' Archive.
        ''' </summary>
        Private Function GetView315() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovPositions", "
    SELECT VALUE -- Constructing tblGovPositions
        [Models.tblGovPosition](T1.tblGovPosition_GovPosition, T1.tblGovPosition_GovPositionDsc, T1.tblGovPosition_Archive)
    FROM (
        SELECT 
            T.GovPosition AS tblGovPosition_GovPosition, 
            T.GovPositionDsc AS tblGovPosition_GovPositionDsc, 
            T.Archive AS tblGovPosition_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovPosition AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGovTypes onto table tblGovType using its key, its description and Archive;
        ''' tblGovCompositions refers to these rows by the GovType value.
        ''' </summary>
        Private Function GetView316() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGovTypes", "
    SELECT VALUE -- Constructing tblGovTypes
        [Models.tblGovType](T1.tblGovType_GovType, T1.tblGovType_GovTypeDsc, T1.tblGovType_Archive)
    FROM (
        SELECT 
            T.GovType AS tblGovType_GovType, 
            T.GovTypeDsc AS tblGovType_GovTypeDsc, 
            T.Archive AS tblGovType_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblGovType AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblGroupMembers onto table tblGroupMember with fourteen columns. GroupId and
        ''' PupilId keep their lower-case "Id" spelling in the store names, the aliases and the
        ''' constructor list. The alias text must match character for character between the inner
        ''' and outer SELECT.
        ''' </summary>
        Private Function GetView317() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' StartDate and FinishDate are copied without any filter, so the set includes every
            ' row in the table whatever its dates are.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGroupMembers", "
    SELECT VALUE -- Constructing tblGroupMembers
        [Models.tblGroupMember](T1.tblGroupMember_GroupMemberID, T1.tblGroupMember_Part, T1.tblGroupMember_StartDate, T1.tblGroupMember_FinishDate, T1.tblGroupMember_Notes, T1.tblGroupMember_GroupId, T1.tblGroupMember_PupilId, T1.tblGroupMember_Subject, T1.tblGroupMember_LeaveReason, T1.tblGroupMember_HireID, T1.tblGroupMember_PaidByDirectDebit, T1.tblGroupMember_CoachRoute, T1.tblGroupMember_CoachRouteStop, T1.tblGroupMember_BillingType)
    FROM (
        SELECT 
            T.GroupMemberID AS tblGroupMember_GroupMemberID, 
            T.Part AS tblGroupMember_Part, 
            T.StartDate AS tblGroupMember_StartDate, 
            T.FinishDate AS tblGroupMember_FinishDate, 
            T.Notes AS tblGroupMember_Notes, 
            T.GroupId AS tblGroupMember_GroupId, 
            T.PupilId AS tblGroupMember_PupilId, 
            T.Subject AS tblGroupMember_Subject, 
            T.LeaveReason AS tblGroupMember_LeaveReason, 
            T.HireID AS tblGroupMember_HireID, 
            T.PaidByDirectDebit AS tblGroupMember_PaidByDirectDebit, 
            T.CoachRoute AS tblGroupMember_CoachRoute, 
            T.CoachRouteStop AS tblGroupMember_CoachRouteStop, 
            T.BillingType AS tblGroupMember_BillingType, 
            True AS _from0
        FROM ModelsStoreContainer.tblGroupMember AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Builds the tblGroupMemberBillingPeriods view with 25 columns. The query text is
        ''' assembled from many short pieces in a StringBuilder rather than written as one literal.
        ''' The pieces must be appended in the order shown, because their concatenation is the
        ''' query.
        ''' </summary>
        Private Function GetView318() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 3255 is only the builder's starting capacity, and the StringBuilder grows if the
            ' appended text is longer. Editing the query therefore never requires changing this
            ' number for correctness.
            Dim sqlBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(3255)
            ' This first piece contains the line break after "-- Constructing
            ' tblGroupMemberBillingPeriods". That break must stay in it, or the rest of the query
            ' becomes part of the Entity SQL comment.
            sqlBuilder.Append("
    SELECT VALUE -- Constructing tblGroupMemberBillingPeriods
        [Models")
            ' The pieces are cut at fixed widths, often in the middle of an identifier. This one
            ' ends "tblGroupMemberBillingP" and the next starts "eriod", which join to
            ' "tblGroupMemberBillingPeriod_GroupMemberBillingPeriod". Editing any piece means
            ' checking both of its neighbours so that no character is lost or doubled.
            sqlBuilder.Append(".tblGroupMemberBillingPeriod](T1.tblGroupMemberBillingPeriod_GroupMemberBillingP")
            sqlBuilder.Append("eriod, T1.tblGroupMemberBillingPeriod_GroupMemberID, T1.tblGroupMemberBillingPer")
            sqlBuilder.Append("iod_BillingPeriod, T1.tblGroupMemberBillingPeriod_BillingFromDate, T1.tblGroupMe")
            sqlBuilder.Append("mberBillingPeriod_Charge, T1.tblGroupMemberBillingPeriod_PayerRemissionAmt, T1.t")
            sqlBuilder.Append("blGroupMemberBillingPeriod_RemissionAmt, T1.tblGroupMemberBillingPeriod_SponsorA")
            sqlBuilder.Append("mt, T1.tblGroupMemberBillingPeriod_SiblingDiscountAmt, T1.tblGroupMemberBillingP")
            sqlBuilder.Append("eriod_EnrolmentFee, T1.tblGroupMemberBillingPeriod_MultiMemberDiscount, T1.tblGr")
            sqlBuilder.Append("oupMemberBillingPeriod_CoachFee, T1.tblGroupMemberBillingPeriod_GoodsValue, T1.t")
            sqlBuilder.Append("blGroupMemberBillingPeriod_VATValue, T1.tblGroupMemberBillingPeriod_Status, T1.t")
            sqlBuilder.Append("blGroupMemberBillingPeriod_CalculationDsc, T1.tblGroupMemberBillingPeriod_Billin")
            sqlBuilder.Append("gNarrative, T1.tblGroupMemberBillingPeriod_Debtor, T1.tblGroupMemberBillingPerio")
            sqlBuilder.Append("d_ActivityRate, T1.tblGroupMemberBillingPeriod_PayerRemission, T1.tblGroupMember")
            sqlBuilder.Append("BillingPeriod_Remission, T1.tblGroupMemberBillingPeriod_Sponsor, T1.tblGroupMemb")
            sqlBuilder.Append("erBillingPeriod_SponsorInvoiceTransID, T1.tblGroupMemberBillingPeriod_InvoiceTra")
            ' This piece closes the 25-argument constructor list with Funding and opens the inner
            ' SELECT. The line break and spaces after it are formatting only.
            sqlBuilder.Append("nsID, T1.tblGroupMemberBillingPeriod_Funding)
    FROM (
        SELECT 
    ")
            sqlBuilder.Append("        T.GroupMemberBillingPeriod AS tblGroupMemberBillingPeriod_GroupMemberBil")
            ' The line breaks inside these pieces fall between select items, so they only lay the
            ' text out. A break placed inside a name would split that name into two tokens.
            sqlBuilder.Append("lingPeriod, 
            T.GroupMemberID AS tblGroupMemberBillingPeriod_GroupMe")
            sqlBuilder.Append("mberID, 
            T.BillingPeriod AS tblGroupMemberBillingPeriod_BillingPeri")
            sqlBuilder.Append("od, 
            T.BillingFromDate AS tblGroupMemberBillingPeriod_BillingFromDa")
            sqlBuilder.Append("te, 
            T.Charge AS tblGroupMemberBillingPeriod_Charge, 
            ")
            sqlBuilder.Append("T.PayerRemissionAmt AS tblGroupMemberBillingPeriod_PayerRemissionAmt, 
        ")
            sqlBuilder.Append("    T.RemissionAmt AS tblGroupMemberBillingPeriod_RemissionAmt, 
            T.")
            sqlBuilder.Append("SponsorAmt AS tblGroupMemberBillingPeriod_SponsorAmt, 
            T.SiblingDis")
            sqlBuilder.Append("countAmt AS tblGroupMemberBillingPeriod_SiblingDiscountAmt, 
            T.Enro")
            sqlBuilder.Append("lmentFee AS tblGroupMemberBillingPeriod_EnrolmentFee, 
            T.MultiMembe")
            sqlBuilder.Append("rDiscount AS tblGroupMemberBillingPeriod_MultiMemberDiscount, 
            T.Co")
            sqlBuilder.Append("achFee AS tblGroupMemberBillingPeriod_CoachFee, 
            T.GoodsValue AS tb")
            sqlBuilder.Append("lGroupMemberBillingPeriod_GoodsValue, 
            T.VATValue AS tblGroupMember")
            sqlBuilder.Append("BillingPeriod_VATValue, 
            T.Status AS tblGroupMemberBillingPeriod_St")
            sqlBuilder.Append("atus, 
            T.CalculationDsc AS tblGroupMemberBillingPeriod_CalculationD")
            sqlBuilder.Append("sc, 
            T.BillingNarrative AS tblGroupMemberBillingPeriod_BillingNarra")
            sqlBuilder.Append("tive, 
            T.Debtor AS tblGroupMemberBillingPeriod_Debtor, 
          ")
            sqlBuilder.Append("  T.ActivityRate AS tblGroupMemberBillingPeriod_ActivityRate, 
            T.Pa")
            sqlBuilder.Append("yerRemission AS tblGroupMemberBillingPeriod_PayerRemission, 
            T.Remi")
            sqlBuilder.Append("ssion AS tblGroupMemberBillingPeriod_Remission, 
            T.Sponsor AS tblGr")
            sqlBuilder.Append("oupMemberBillingPeriod_Sponsor, 
            T.SponsorInvoiceTransID AS tblGrou")
            sqlBuilder.Append("pMemberBillingPeriod_SponsorInvoiceTransID, 
            T.InvoiceTransID AS tb")
            sqlBuilder.Append("lGroupMemberBillingPeriod_InvoiceTransID, 
            T.Funding AS tblGroupMem")
            ' The store container name is split across two pieces: "ModelsStore" here joins
            ' "Container.tblGroupMemberBillingPeriod" in the next append.
            sqlBuilder.Append("berBillingPeriod_Funding, 
            True AS _from0
        FROM ModelsStore")
            sqlBuilder.Append("Container.tblGroupMemberBillingPeriod AS T
    ) AS T1")
            ' The key is attached only after every piece has been appended; ToString turns the
            ' builder's full text into the string the pair holds.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblGroupMemberBillingPeriods", sqlBuilder.ToString())
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblInterestPaids onto table tblInterestPaid with TransID, TransDate, TransValue,
        ''' Narrative and Bank. TransValue is read as stored, and the view applies no sign or
        ''' rounding.
        ''' </summary>
        Private Function GetView319() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblInterestPaids", "
    SELECT VALUE -- Constructing tblInterestPaids
        [Models.tblInterestPaid](T1.tblInterestPaid_TransID, T1.tblInterestPaid_TransDate, T1.tblInterestPaid_TransValue, T1.tblInterestPaid_Narrative, T1.tblInterestPaid_Bank)
    FROM (
        SELECT 
            T.TransID AS tblInterestPaid_TransID, 
            T.TransDate AS tblInterestPaid_TransDate, 
            T.TransValue AS tblInterestPaid_TransValue, 
            T.Narrative AS tblInterestPaid_Narrative, 
            T.Bank AS tblInterestPaid_Bank, 
            True AS _from0
        FROM ModelsStoreContainer.tblInterestPaid AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' tblInterestReceiveds uses the same five column names as tblInterestPaids but reads its
        ''' own table tblInterestReceived. The two views are independent, and changing one does not
        ''' change the other.
        ''' </summary>
        Private Function GetView320() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Only the table name, the key and the alias prefix tblInterestReceived_ differ from
            ' the tblInterestPaids view, so copying edits between the two must update all three.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblInterestReceiveds", "
    SELECT VALUE -- Constructing tblInterestReceiveds
        [Models.tblInterestReceived](T1.tblInterestReceived_TransID, T1.tblInterestReceived_TransDate, T1.tblInterestReceived_TransValue, T1.tblInterestReceived_Narrative, T1.tblInterestReceived_Bank)
    FROM (
        SELECT 
            T.TransID AS tblInterestReceived_TransID, 
            T.TransDate AS tblInterestReceived_TransDate, 
            T.TransValue AS tblInterestReceived_TransValue, 
            T.Narrative AS tblInterestReceived_Narrative, 
            T.Bank AS tblInterestReceived_Bank, 
            True AS _from0
        FROM ModelsStoreContainer.tblInterestReceived AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblInternalBillings onto table tblInternalBilling with seven columns. ExportDate is
        ''' read like any other column, so rows are included whether or not it holds a value.
        ''' </summary>
        Private Function GetView321() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblInternalBillings", "
    SELECT VALUE -- Constructing tblInternalBillings
        [Models.tblInternalBilling](T1.tblInternalBilling_TransID, T1.tblInternalBilling_TransDate, T1.tblInternalBilling_ExportDate, T1.tblInternalBilling_TransValue, T1.tblInternalBilling_Header, T1.tblInternalBilling_BillingPeriod, T1.tblInternalBilling_Debtor)
    FROM (
        SELECT 
            T.TransID AS tblInternalBilling_TransID, 
            T.TransDate AS tblInternalBilling_TransDate, 
            T.ExportDate AS tblInternalBilling_ExportDate, 
            T.TransValue AS tblInternalBilling_TransValue, 
            T.Header AS tblInternalBilling_Header, 
            T.BillingPeriod AS tblInternalBilling_BillingPeriod, 
            T.Debtor AS tblInternalBilling_Debtor, 
            True AS _from0
        FROM ModelsStoreContainer.tblInternalBilling AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblInternalBillingLines onto table tblInternalBillingLine with thirteen columns.
        ''' VATRate and VATValue are both read as stored; the view does not compute one from the
        ''' other or from GoodsValue.
        ''' </summary>
        Private Function GetView322() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' TransID links each line to a tblInternalBilling row only by value; the view performs
            ' no join. TransLineNo is passed through with no ordering applied.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblInternalBillingLines", "
    SELECT VALUE -- Constructing tblInternalBillingLines
        [Models.tblInternalBillingLine](T1.tblInternalBillingLine_TransLineID, T1.tblInternalBillingLine_TransID, T1.tblInternalBillingLine_TransLineNo, T1.tblInternalBillingLine_AccountNo, T1.tblInternalBillingLine_GoodsValue, T1.tblInternalBillingLine_SourceType, T1.tblInternalBillingLine_SourceID, T1.tblInternalBillingLine_VATCode, T1.tblInternalBillingLine_VATRate, T1.tblInternalBillingLine_VATValue, T1.tblInternalBillingLine_Narrative, T1.tblInternalBillingLine_Department, T1.tblInternalBillingLine_LedgerCodeID)
    FROM (
        SELECT 
            T.TransLineID AS tblInternalBillingLine_TransLineID, 
            T.TransID AS tblInternalBillingLine_TransID, 
            T.TransLineNo AS tblInternalBillingLine_TransLineNo, 
            T.AccountNo AS tblInternalBillingLine_AccountNo, 
            T.GoodsValue AS tblInternalBillingLine_GoodsValue, 
            T.SourceType AS tblInternalBillingLine_SourceType, 
            T.SourceID AS tblInternalBillingLine_SourceID, 
            T.VATCode AS tblInternalBillingLine_VATCode, 
            T.VATRate AS tblInternalBillingLine_VATRate, 
            T.VATValue AS tblInternalBillingLine_VATValue, 
            T.Narrative AS tblInternalBillingLine_Narrative, 
            T.Department AS tblInternalBillingLine_Department, 
            T.LedgerCodeID AS tblInternalBillingLine_LedgerCodeID, 
            True AS _from0
        FROM ModelsStoreContainer.tblInternalBillingLine AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblJobRoles onto table tblJobRole using its key, its description and Archive.
        ''' </summary>
        Private Function GetView323() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblJobRoles", "
    SELECT VALUE -- Constructing tblJobRoles
        [Models.tblJobRole](T1.tblJobRole_JobRole, T1.tblJobRole_JobRoleDsc, T1.tblJobRole_Archive)
    FROM (
        SELECT 
            T.JobRole AS tblJobRole_JobRole, 
            T.JobRoleDsc AS tblJobRole_JobRoleDsc, 
            T.Archive AS tblJobRole_Archive, 
            True AS _from0
        FROM ModelsStoreContainer.tblJobRole AS T
    ) AS T1")
            Return result
        End Function
        
        ''' <summary>
        ''' Maps tblJournals onto table tblJournal with four columns, ending with
        ''' RequiresFinanceSync.
        ''' </summary>
        Private Function GetView324() As System.Collections.Generic.KeyValuePair(Of String, String)
            
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Adding a column to tblJournal changes nothing in this set until the column is added
            ' to both the inner SELECT and, at the matching position, the constructor list.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblJournals", "
    SELECT VALUE -- Constructing tblJournals
        [Models.tblJournal](T1.tblJournal_TransID, T1.tblJournal_TransDate, T1.tblJournal_TransNo, T1.tblJournal_RequiresFinanceSync)
    FROM (
        SELECT 
            T.TransID AS tblJournal_TransID, 
            T.TransDate AS tblJournal_TransDate, 
            T.TransNo AS tblJournal_TransNo, 
            T.RequiresFinanceSync AS tblJournal_RequiresFinanceSync, 
            True AS _from0
        FROM ModelsStoreContainer.tblJournal AS T
    ) AS T1")
            ' The pair returned here is the last of this run of views, and like the others it is
            ' built fresh on each call.
            Return result
        End Function
    End Class
End Namespace
