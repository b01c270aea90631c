' Supplies Entity Framework mapping views for a group of entity sets, each as Entity SQL text that
' builds entity objects from the rows of one store table. Each GetView method returns a pair: the
' key names an entity set in the Entities container, and the value is the query for that set. The
' methods share no state, so they can be called in any order. Every query has the same two-level
' shape: an inner SELECT reads one table of ModelsStoreContainer and renames each column to an
' alias prefixed with the entity name, and an outer SELECT VALUE passes those aliases, in order,
' to the constructor of an entity type in the Models namespace. The two longest views build their
' text piece by piece with a StringBuilder, while the rest return one concatenated literal.
Option Strict Off
Option Explicit On

Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the tblPupilTuitions set, which has 21 constructor arguments.
        ''' Because the text is long, it is assembled from fixed-width fragments instead of one
        ''' literal. The result must read the same as the single-literal views below: a type
        ''' constructor over T1 aliases, fed by a subquery over tblPupilTuition.
        ''' </summary>
        Private Function GetView354() As KeyValuePair(Of String, String)
            ' The 2197 is only the builder's starting capacity. If an edit makes the text longer,
            ' the builder grows by itself, so the number affects allocation and never the query.
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(2197)
            ' The view opens with a line break, and the "-- Constructing" note is an Entity SQL
            ' line comment. The vbCrLf after it is what ends the comment; without it, the type
            ' constructor on the next line would be commented out and the query would have no
            ' projection.
            viewBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblPupilTuitions" & vbCrLf & "        [Models.tblPupilTui")
            ' Fragments are cut at a fixed width regardless of word boundaries. For example,
            ' "[Models.tblPupilTui" from the line above plus "tion]" here yields
            ' [Models.tblPupilTuition]. When editing, check the joined text, not the individual
            ' pieces.
            viewBuilder.Append("tion](T1.tblPupilTuition_PupilTuitionID, T1.tblPupilTuition_PupilID, T1.tblPupil")
            ' Arguments to the bracketed type constructor are matched by position, not by name.
            ' The order here must therefore follow the entity type's property order, or values
            ' would land in the wrong properties.
            viewBuilder.Append("Tuition_BillingType, T1.tblPupilTuition_StartDate, T1.tblPupilTuition_FinishDate")
            viewBuilder.Append(", T1.tblPupilTuition_Notes, T1.tblPupilTuition_LeaveReason, T1.tblPupilTuition_C")
            viewBuilder.Append("oachRoute, T1.tblPupilTuition_CoachRouteStop, T1.tblPupilTuition_HireID, T1.tblP")
            viewBuilder.Append("upilTuition_Debtor, T1.tblPupilTuition_ActivityRate, T1.tblPupilTuition_Remissio")
            viewBuilder.Append("n, T1.tblPupilTuition_Subsidy, T1.tblPupilTuition_OnlineTuitionLineID, T1.tblPup")
            viewBuilder.Append("ilTuition_SuspensionStarts, T1.tblPupilTuition_SuspensionEnds, T1.tblPupilTuitio")
            viewBuilder.Append("n_PrevYearsInTutiion, T1.tblPupilTuition_CourseStartGrade, T1.tblPupilTuition_Re")
            ' The closing parenthesis ends the argument list after UnaccompaniedLeaver. "FROM ("
            ' then opens the subquery that defines T1, and "SEL" joins with "ECT" on the next line
            ' to form SELECT.
            viewBuilder.Append("quiresAudition, T1.tblPupilTuition_UnaccompaniedLeaver)" & vbCrLf & "    FROM (" & vbCrLf & "        SEL")
            ' Each store column is renamed to tblPupilTuition_ plus its column name. For example,
            ' T.PupilTuitionID becomes tblPupilTuition_PupilTuitionID, which the outer constructor
            ' reads as T1.tblPupilTuition_PupilTuitionID. A column added here is not used unless
            ' the constructor list also names its alias.
            viewBuilder.Append("ECT " & vbCrLf & "            T.PupilTuitionID AS tblPupilTuition_PupilTuitionID, " & vbCrLf & "        ")
            viewBuilder.Append("    T.PupilID AS tblPupilTuition_PupilID, " & vbCrLf & "            T.BillingType AS tblPupi")
            viewBuilder.Append("lTuition_BillingType, " & vbCrLf & "            T.StartDate AS tblPupilTuition_StartDate, " & vbCrLf)
            viewBuilder.Append("            T.FinishDate AS tblPupilTuition_FinishDate, " & vbCrLf & "            T.Notes AS")
            viewBuilder.Append(" tblPupilTuition_Notes, " & vbCrLf & "            T.LeaveReason AS tblPupilTuition_LeaveReas")
            ' CoachRoute and CoachRouteStop are separate columns with separate aliases. The
            ' constructor above lists them in this same adjacent order.
            viewBuilder.Append("on, " & vbCrLf & "            T.CoachRoute AS tblPupilTuition_CoachRoute, " & vbCrLf & "            T.Co")
            viewBuilder.Append("achRouteStop AS tblPupilTuition_CoachRouteStop, " & vbCrLf & "            T.HireID AS tblPup")
            viewBuilder.Append("ilTuition_HireID, " & vbCrLf & "            T.Debtor AS tblPupilTuition_Debtor, " & vbCrLf & "          ")
            viewBuilder.Append("  T.ActivityRate AS tblPupilTuition_ActivityRate, " & vbCrLf & "            T.Remission AS t")
            viewBuilder.Append("blPupilTuition_Remission, " & vbCrLf & "            T.Subsidy AS tblPupilTuition_Subsidy, " & vbCrLf)
            viewBuilder.Append("            T.OnlineTuitionLineID AS tblPupilTuition_OnlineTuitionLineID, " & vbCrLf & "    ")
            viewBuilder.Append("        T.SuspensionStarts AS tblPupilTuition_SuspensionStarts, " & vbCrLf & "            T.")
            ' The alias tblPupilTuition_PrevYearsInTutiion must be spelled exactly as in the
            ' constructor list, because T1 members are looked up by name. Renaming one side alone
            ' makes the outer reference fail to resolve.
            viewBuilder.Append("SuspensionEnds AS tblPupilTuition_SuspensionEnds, " & vbCrLf & "            T.PrevYearsInTut")
            viewBuilder.Append("iion AS tblPupilTuition_PrevYearsInTutiion, " & vbCrLf & "            T.CourseStartGrade AS ")
            viewBuilder.Append("tblPupilTuition_CourseStartGrade, " & vbCrLf & "            T.RequiresAudition AS tblPupilTu")
            viewBuilder.Append("ition_RequiresAudition, " & vbCrLf & "            T.UnaccompaniedLeaver AS tblPupilTuition_U")
            ' Every row gets a constant True column named _from0. The constructor argument list
            ' does not take it, so it has no effect on the built entity. Editing it does not
            ' change any property value.
            viewBuilder.Append("naccompaniedLeaver, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContai")
            ' T is the alias for the store table inside the subquery, and T1 is the alias for the
            ' subquery as a whole. The outer projection refers only to T1 members, never directly
            ' to T.
            viewBuilder.Append("ner.tblPupilTuition AS T" & vbCrLf & "    ) AS T1")
            ' The key names the entity set, which is plural (tblPupilTuitions), while the query
            ' constructs the singular type tblPupilTuition. The key must match the set name in the
            ' Entities container for this view to apply to that set.
            Return New KeyValuePair(Of String, String)("Entities.tblPupilTuitions", viewBuilder.ToString)
        End Function

        ''' <summary>
        ''' Builds the view for tblPupilTuitionCredits as a single literal: 17 columns of
        ''' tblPupilTuitionCredit, each passed positionally to the tblPupilTuitionCredit
        ''' constructor.
        ''' </summary>
        Private Function GetView355() As KeyValuePair(Of String, String)
            ' The whole value is one expression joined with &, and vbCrLf separates the lines.
            ' That break is again required to end the "-- Constructing" comment before the
            ' constructor text.
            Return New KeyValuePair(Of String, String)("Entities.tblPupilTuitionCredits", vbCrLf &
                "    SELECT VALUE -- Constructing tblPupilTuitionCredits" & vbCrLf &
                "        [Models.tblPupilTuitionCredit](T1.tblPupilTuitionCredit_PupilTuitionCredit, T1.tblPupilTuitionCredit_Debtor, T1.tblPupilTuitionCredit_Pupil, T1.tblPupilTuitionCredit_Invoice, T1.tblPupilTuitionCredit_ReceiptLine, T1.tblPupilTuitionCredit_ActivityRate, T1.tblPupilTuitionCredit_BillingType, T1.tblPupilTuitionCredit_LedgerCode, T1.tblPupilTuitionCredit_Duration, T1.tblPupilTuitionCredit_PeriodYear, T1.tblPupilTuitionCredit_DateCreated, T1.tblPupilTuitionCredit_Department, T1.tblPupilTuitionCredit_Funding, T1.tblPupilTuitionCredit_PaymentNotes, T1.tblPupilTuitionCredit_ChequeNo, T1.tblPupilTuitionCredit_PaymentType, T1.tblPupilTuitionCredit_TotalPaid)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.PupilTuitionCredit AS tblPupilTuitionCredit_PupilTuitionCredit, " & vbCrLf &
                "            T.Debtor AS tblPupilTuitionCredit_Debtor, " & vbCrLf &
                "            T.Pupil AS tblPupilTuitionCredit_Pupil, " & vbCrLf &
                "            T.Invoice AS tblPupilTuitionCredit_Invoice, " & vbCrLf &
                "            T.ReceiptLine AS tblPupilTuitionCredit_ReceiptLine, " & vbCrLf &
                "            T.ActivityRate AS tblPupilTuitionCredit_ActivityRate, " & vbCrLf &
                "            T.BillingType AS tblPupilTuitionCredit_BillingType, " & vbCrLf &
                "            T.LedgerCode AS tblPupilTuitionCredit_LedgerCode, " & vbCrLf &
                "            T.Duration AS tblPupilTuitionCredit_Duration, " & vbCrLf &
                "            T.PeriodYear AS tblPupilTuitionCredit_PeriodYear, " & vbCrLf &
                "            T.DateCreated AS tblPupilTuitionCredit_DateCreated, " & vbCrLf &
                "            T.Department AS tblPupilTuitionCredit_Department, " & vbCrLf &
                "            T.Funding AS tblPupilTuitionCredit_Funding, " & vbCrLf &
                "            T.PaymentNotes AS tblPupilTuitionCredit_PaymentNotes, " & vbCrLf &
                "            T.ChequeNo AS tblPupilTuitionCredit_ChequeNo, " & vbCrLf &
                "            T.PaymentType AS tblPupilTuitionCredit_PaymentType, " & vbCrLf &
                "            T.TotalPaid AS tblPupilTuitionCredit_TotalPaid, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblPupilTuitionCredit AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblPupilTuitionDetails from six columns of tblPupilTuitionDetail.
        ''' The second argument reads PupilTuitionID, a column name that also appears in the
        ''' tblPupilTuitions view.
        ''' </summary>
        Private Function GetView356() As KeyValuePair(Of String, String)
            ' The alias pattern is the entity type name, then an underscore, then the store
            ' column. For example, T.EndDate becomes tblPupilTuitionDetail_EndDate. Aliases stay
            ' unique even when a column name repeats across tables.
            Return New KeyValuePair(Of String, String)("Entities.tblPupilTuitionDetails", vbCrLf &
                "    SELECT VALUE -- Constructing tblPupilTuitionDetails" & vbCrLf &
                "        [Models.tblPupilTuitionDetail](T1.tblPupilTuitionDetail_PupilTuitionDetail, T1.tblPupilTuitionDetail_PupilTuitionID, T1.tblPupilTuitionDetail_StartDate, T1.tblPupilTuitionDetail_EndDate, T1.tblPupilTuitionDetail_ActivityPlan, T1.tblPupilTuitionDetail_TransferredFrom)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.PupilTuitionDetail AS tblPupilTuitionDetail_PupilTuitionDetail, " & vbCrLf &
                "            T.PupilTuitionID AS tblPupilTuitionDetail_PupilTuitionID, " & vbCrLf &
                "            T.StartDate AS tblPupilTuitionDetail_StartDate, " & vbCrLf &
                "            T.EndDate AS tblPupilTuitionDetail_EndDate, " & vbCrLf &
                "            T.ActivityPlan AS tblPupilTuitionDetail_ActivityPlan, " & vbCrLf &
                "            T.TransferredFrom AS tblPupilTuitionDetail_TransferredFrom, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblPupilTuitionDetail AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblQuotes: nine columns of tblQuote, with Quote first and ValidTo
        ''' last in constructor order.
        ''' </summary>
        Private Function GetView357() As KeyValuePair(Of String, String)
            ' DiscountPercentage and DiscountValue are mapped as two independent columns. The view
            ' copies both as stored and computes neither from the other.
            Return New KeyValuePair(Of String, String)("Entities.tblQuotes", vbCrLf &
                "    SELECT VALUE -- Constructing tblQuotes" & vbCrLf &
                "        [Models.tblQuote](T1.tblQuote_Quote, T1.tblQuote_Opportunity, T1.tblQuote_CreateDate, T1.tblQuote_UserNeed, T1.tblQuote_ProposedSolution, T1.tblQuote_DiscountPercentage, T1.tblQuote_DiscountValue, T1.tblQuote_InvoiceID, T1.tblQuote_ValidTo)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Quote AS tblQuote_Quote, " & vbCrLf &
                "            T.Opportunity AS tblQuote_Opportunity, " & vbCrLf &
                "            T.CreateDate AS tblQuote_CreateDate, " & vbCrLf &
                "            T.UserNeed AS tblQuote_UserNeed, " & vbCrLf &
                "            T.ProposedSolution AS tblQuote_ProposedSolution, " & vbCrLf &
                "            T.DiscountPercentage AS tblQuote_DiscountPercentage, " & vbCrLf &
                "            T.DiscountValue AS tblQuote_DiscountValue, " & vbCrLf &
                "            T.InvoiceID AS tblQuote_InvoiceID, " & vbCrLf &
                "            T.ValidTo AS tblQuote_ValidTo, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblQuote AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblQuoteLines from eight columns of tblQuoteLine. The Quote column
        ''' appears as the second constructor argument.
        ''' </summary>
        Private Function GetView358() As KeyValuePair(Of String, String)
            ' UnitPrice, DiscountPercentage, DiscountValue and Quantity are passed through
            ' unchanged. Any totals must come from code outside these views, because the query
            ' holds no arithmetic.
            Return New KeyValuePair(Of String, String)("Entities.tblQuoteLines", vbCrLf &
                "    SELECT VALUE -- Constructing tblQuoteLines" & vbCrLf &
                "        [Models.tblQuoteLine](T1.tblQuoteLine_QuoteLine, T1.tblQuoteLine_Quote, T1.tblQuoteLine_Product, T1.tblQuoteLine_Narrative, T1.tblQuoteLine_UnitPrice, T1.tblQuoteLine_DiscountPercentage, T1.tblQuoteLine_DiscountValue, T1.tblQuoteLine_Quantity)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.QuoteLine AS tblQuoteLine_QuoteLine, " & vbCrLf &
                "            T.Quote AS tblQuoteLine_Quote, " & vbCrLf &
                "            T.Product AS tblQuoteLine_Product, " & vbCrLf &
                "            T.Narrative AS tblQuoteLine_Narrative, " & vbCrLf &
                "            T.UnitPrice AS tblQuoteLine_UnitPrice, " & vbCrLf &
                "            T.DiscountPercentage AS tblQuoteLine_DiscountPercentage, " & vbCrLf &
                "            T.DiscountValue AS tblQuoteLine_DiscountValue, " & vbCrLf &
                "            T.Quantity AS tblQuoteLine_Quantity, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblQuoteLine AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblRegisterKeys from eight columns of tblRegisterKey. Both Colour
        ''' and ColourHex are mapped, as separate properties.
        ''' </summary>
        Private Function GetView359() As KeyValuePair(Of String, String)
            ' The key is the plural set name tblRegisterKeys, while the constructor names the
            ' singular type tblRegisterKey. The same pairing of plural set name and singular type
            ' name holds for every method in this class.
            Return New KeyValuePair(Of String, String)("Entities.tblRegisterKeys", vbCrLf &
                "    SELECT VALUE -- Constructing tblRegisterKeys" & vbCrLf &
                "        [Models.tblRegisterKey](T1.tblRegisterKey_RegisterKey, T1.tblRegisterKey_RegisterKeyDsc, T1.tblRegisterKey_RegisterKeyChar, T1.tblRegisterKey_Present, T1.tblRegisterKey_Chargeable, T1.tblRegisterKey_Colour, T1.tblRegisterKey_Archive, T1.tblRegisterKey_ColourHex)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.RegisterKey AS tblRegisterKey_RegisterKey, " & vbCrLf &
                "            T.RegisterKeyDsc AS tblRegisterKey_RegisterKeyDsc, " & vbCrLf &
                "            T.RegisterKeyChar AS tblRegisterKey_RegisterKeyChar, " & vbCrLf &
                "            T.Present AS tblRegisterKey_Present, " & vbCrLf &
                "            T.Chargeable AS tblRegisterKey_Chargeable, " & vbCrLf &
                "            T.Colour AS tblRegisterKey_Colour, " & vbCrLf &
                "            T.Archive AS tblRegisterKey_Archive, " & vbCrLf &
                "            T.ColourHex AS tblRegisterKey_ColourHex, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblRegisterKey AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblRelationshipTypes from five columns of tblRelationshipType.
        ''' </summary>
        Private Function GetView360() As KeyValuePair(Of String, String)
            ' The store column is spelled archive in lower case, and its alias
            ' tblRelationshipType_archive keeps that casing. Keep the alias and the constructor
            ' reference identical when touching either.
            Return New KeyValuePair(Of String, String)("Entities.tblRelationshipTypes", vbCrLf &
                "    SELECT VALUE -- Constructing tblRelationshipTypes" & vbCrLf &
                "        [Models.tblRelationshipType](T1.tblRelationshipType_RelationshipType, T1.tblRelationshipType_RelationshipTypeDsc, T1.tblRelationshipType_archive, T1.tblRelationshipType_AvailableOnline, T1.tblRelationshipType_Position)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.RelationshipType AS tblRelationshipType_RelationshipType, " & vbCrLf &
                "            T.RelationshipTypeDsc AS tblRelationshipType_RelationshipTypeDsc, " & vbCrLf &
                "            T.archive AS tblRelationshipType_archive, " & vbCrLf &
                "            T.AvailableOnline AS tblRelationshipType_AvailableOnline, " & vbCrLf &
                "            T.Position AS tblRelationshipType_Position, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblRelationshipType AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblRemissionScales from four columns of tblRemissionScale. The
        ''' constructor takes Remission first and RemissionScale last. Since arguments are
        ''' positional, swapping them here would swap the two property values on every row.
        ''' </summary>
        Private Function GetView361() As KeyValuePair(Of String, String)
            ' Each column of tblRemissionScale, such as PeriodNo and RemissionValue, is copied
            ' unfiltered. Every row of the table becomes one entity.
            Return New KeyValuePair(Of String, String)("Entities.tblRemissionScales", vbCrLf &
                "    SELECT VALUE -- Constructing tblRemissionScales" & vbCrLf &
                "        [Models.tblRemissionScale](T1.tblRemissionScale_Remission, T1.tblRemissionScale_PeriodNo, T1.tblRemissionScale_RemissionValue, T1.tblRemissionScale_RemissionScale)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Remission AS tblRemissionScale_Remission, " & vbCrLf &
                "            T.PeriodNo AS tblRemissionScale_PeriodNo, " & vbCrLf &
                "            T.RemissionValue AS tblRemissionScale_RemissionValue, " & vbCrLf &
                "            T.RemissionScale AS tblRemissionScale_RemissionScale, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblRemissionScale AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportCommentCategories, whose set name ends in "Categories"
        ''' while the type is tblReportCommentCategory. This shows that the key and the type name
        ''' differ by more than a trailing "s".
        ''' </summary>
        Private Function GetView362() As KeyValuePair(Of String, String)
            ' Three columns map to three constructor arguments. A new column in
            ' tblReportCommentCategory must be added to both the inner SELECT and the argument
            ' list to reach the entity.
            Return New KeyValuePair(Of String, String)("Entities.tblReportCommentCategories", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportCommentCategories" & vbCrLf &
                "        [Models.tblReportCommentCategory](T1.tblReportCommentCategory_ReportCommentCategory, T1.tblReportCommentCategory_CategoryDsc, T1.tblReportCommentCategory_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportCommentCategory AS tblReportCommentCategory_ReportCommentCategory, " & vbCrLf &
                "            T.CategoryDsc AS tblReportCommentCategory_CategoryDsc, " & vbCrLf &
                "            T.Archive AS tblReportCommentCategory_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportCommentCategory AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportDisciplines from four columns of tblReportDiscipline.
        ''' IsReportable is the last constructor argument.
        ''' </summary>
        Private Function GetView363() As KeyValuePair(Of String, String)
            ' There is no WHERE clause. Rows with Archive set are still returned, and any
            ' filtering on Archive or IsReportable happens in queries written against the set.
            Return New KeyValuePair(Of String, String)("Entities.tblReportDisciplines", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportDisciplines" & vbCrLf &
                "        [Models.tblReportDiscipline](T1.tblReportDiscipline_ReportDiscipline, T1.tblReportDiscipline_DisciplineDsc, T1.tblReportDiscipline_Archive, T1.tblReportDiscipline_IsReportable)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportDiscipline AS tblReportDiscipline_ReportDiscipline, " & vbCrLf &
                "            T.DisciplineDsc AS tblReportDiscipline_DisciplineDsc, " & vbCrLf &
                "            T.Archive AS tblReportDiscipline_Archive, " & vbCrLf &
                "            T.IsReportable AS tblReportDiscipline_IsReportable, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportDiscipline AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportDisciplineComments: three columns linking a
        ''' ReportDiscipline value to a ReportComment value, with ReportDisciplineComment first.
        ''' </summary>
        Private Function GetView364() As KeyValuePair(Of String, String)
            ' Of the three columns, ReportDiscipline and ReportComment are passed through
            ' unchanged, in the same order as they are selected.
            Return New KeyValuePair(Of String, String)("Entities.tblReportDisciplineComments", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportDisciplineComments" & vbCrLf &
                "        [Models.tblReportDisciplineComment](T1.tblReportDisciplineComment_ReportDisciplineComment, T1.tblReportDisciplineComment_ReportDiscipline, T1.tblReportDisciplineComment_ReportComment)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportDisciplineComment AS tblReportDisciplineComment_ReportDisciplineComment, " & vbCrLf &
                "            T.ReportDiscipline AS tblReportDisciplineComment_ReportDiscipline, " & vbCrLf &
                "            T.ReportComment AS tblReportDisciplineComment_ReportComment, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportDisciplineComment AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportDisciplineTechniques from five columns. ReportDiscipline
        ''' and ReportTechnique come before Position and Archive in constructor order.
        ''' </summary>
        Private Function GetView365() As KeyValuePair(Of String, String)
            ' Position is copied as a plain value. The view does not sort by it, so no row order
            ' can be assumed from this query.
            Return New KeyValuePair(Of String, String)("Entities.tblReportDisciplineTechniques", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportDisciplineTechniques" & vbCrLf &
                "        [Models.tblReportDisciplineTechnique](T1.tblReportDisciplineTechnique_ReportDisciplineTechnique, T1.tblReportDisciplineTechnique_ReportDiscipline, T1.tblReportDisciplineTechnique_ReportTechnique, T1.tblReportDisciplineTechnique_Position, T1.tblReportDisciplineTechnique_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportDisciplineTechnique AS tblReportDisciplineTechnique_ReportDisciplineTechnique, " & vbCrLf &
                "            T.ReportDiscipline AS tblReportDisciplineTechnique_ReportDiscipline, " & vbCrLf &
                "            T.ReportTechnique AS tblReportDisciplineTechnique_ReportTechnique, " & vbCrLf &
                "            T.Position AS tblReportDisciplineTechnique_Position, " & vbCrLf &
                "            T.Archive AS tblReportDisciplineTechnique_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportDisciplineTechnique AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportLevels from seven columns of tblReportLevel, including
        ''' NumericValue, Colour and ColourHex.
        ''' </summary>
        Private Function GetView366() As KeyValuePair(Of String, String)
            ' The last two constructor arguments are Colour followed by ColourHex. The subquery
            ' selects them in that same order, which keeps the alias list easy to check against
            ' the argument list.
            Return New KeyValuePair(Of String, String)("Entities.tblReportLevels", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportLevels" & vbCrLf &
                "        [Models.tblReportLevel](T1.tblReportLevel_ReportLevel, T1.tblReportLevel_LevelDsc, T1.tblReportLevel_Position, T1.tblReportLevel_Archive, T1.tblReportLevel_NumericValue, T1.tblReportLevel_Colour, T1.tblReportLevel_ColourHex)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportLevel AS tblReportLevel_ReportLevel, " & vbCrLf &
                "            T.LevelDsc AS tblReportLevel_LevelDsc, " & vbCrLf &
                "            T.Position AS tblReportLevel_Position, " & vbCrLf &
                "            T.Archive AS tblReportLevel_Archive, " & vbCrLf &
                "            T.NumericValue AS tblReportLevel_NumericValue, " & vbCrLf &
                "            T.Colour AS tblReportLevel_Colour, " & vbCrLf &
                "            T.ColourHex AS tblReportLevel_ColourHex, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportLevel AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportPupilProvisionLevels: four columns tying
        ''' ReportDisciplineTechnique, ReportLevel and PupilProvision values to each row of
        ''' tblReportPupilProvisionLevel.
        ''' </summary>
        Private Function GetView367() As KeyValuePair(Of String, String)
            ' Only the table tblReportPupilProvisionLevel is read. Values of
            ' ReportDisciplineTechnique, ReportLevel and PupilProvision are taken as stored, with
            ' no join to the tables of the same names.
            Return New KeyValuePair(Of String, String)("Entities.tblReportPupilProvisionLevels", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportPupilProvisionLevels" & vbCrLf &
                "        [Models.tblReportPupilProvisionLevel](T1.tblReportPupilProvisionLevel_ReportPupilProvisionLevel, T1.tblReportPupilProvisionLevel_ReportDisciplineTechnique, T1.tblReportPupilProvisionLevel_ReportLevel, T1.tblReportPupilProvisionLevel_PupilProvision)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportPupilProvisionLevel AS tblReportPupilProvisionLevel_ReportPupilProvisionLevel, " & vbCrLf &
                "            T.ReportDisciplineTechnique AS tblReportPupilProvisionLevel_ReportDisciplineTechnique, " & vbCrLf &
                "            T.ReportLevel AS tblReportPupilProvisionLevel_ReportLevel, " & vbCrLf &
                "            T.PupilProvision AS tblReportPupilProvisionLevel_PupilProvision, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportPupilProvisionLevel AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportTechniques from four columns of tblReportTechnique.
        ''' ReportTechniqueCategory is the second constructor argument.
        ''' </summary>
        Private Function GetView368() As KeyValuePair(Of String, String)
            ' Here TechniqueDsc comes after ReportTechniqueCategory. This positional order differs
            ' from the column order in other Report views and must be kept as written.
            Return New KeyValuePair(Of String, String)("Entities.tblReportTechniques", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportTechniques" & vbCrLf &
                "        [Models.tblReportTechnique](T1.tblReportTechnique_ReportTechnique, T1.tblReportTechnique_ReportTechniqueCategory, T1.tblReportTechnique_TechniqueDsc, T1.tblReportTechnique_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportTechnique AS tblReportTechnique_ReportTechnique, " & vbCrLf &
                "            T.ReportTechniqueCategory AS tblReportTechnique_ReportTechniqueCategory, " & vbCrLf &
                "            T.TechniqueDsc AS tblReportTechnique_TechniqueDsc, " & vbCrLf &
                "            T.Archive AS tblReportTechnique_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportTechnique AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportTechniqueCategories, whose set name ends in "Categories"
        ''' while the constructed type is tblReportTechniqueCategory.
        ''' </summary>
        Private Function GetView369() As KeyValuePair(Of String, String)
            ' The three columns ReportTechniqueCategory, CategoryDsc and Archive map one to one to
            ' the three constructor arguments, in that order.
            Return New KeyValuePair(Of String, String)("Entities.tblReportTechniqueCategories", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportTechniqueCategories" & vbCrLf &
                "        [Models.tblReportTechniqueCategory](T1.tblReportTechniqueCategory_ReportTechniqueCategory, T1.tblReportTechniqueCategory_CategoryDsc, T1.tblReportTechniqueCategory_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportTechniqueCategory AS tblReportTechniqueCategory_ReportTechniqueCategory, " & vbCrLf &
                "            T.CategoryDsc AS tblReportTechniqueCategory_CategoryDsc, " & vbCrLf &
                "            T.Archive AS tblReportTechniqueCategory_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportTechniqueCategory AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblReportTechniqueLevels: three columns relating a ReportTechnique
        ''' value to a ReportLevel value, with ReportTechniqueLevel first.
        ''' </summary>
        Private Function GetView370() As KeyValuePair(Of String, String)
            ' Like the other views, this one reads a single table through alias T and projects
            ' through alias T1. Neither alias name is significant beyond this one query.
            Return New KeyValuePair(Of String, String)("Entities.tblReportTechniqueLevels", vbCrLf &
                "    SELECT VALUE -- Constructing tblReportTechniqueLevels" & vbCrLf &
                "        [Models.tblReportTechniqueLevel](T1.tblReportTechniqueLevel_ReportTechniqueLevel, T1.tblReportTechniqueLevel_ReportTechnique, T1.tblReportTechniqueLevel_ReportLevel)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ReportTechniqueLevel AS tblReportTechniqueLevel_ReportTechniqueLevel, " & vbCrLf &
                "            T.ReportTechnique AS tblReportTechniqueLevel_ReportTechnique, " & vbCrLf &
                "            T.ReportLevel AS tblReportTechniqueLevel_ReportLevel, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblReportTechniqueLevel AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the view for tblResourceApplications, the longest in this class, with 33
        ''' constructor arguments. Like GetView354, it assembles the text from fixed-width
        ''' fragments, so the joined text, not each fragment, must stay valid Entity SQL.
        ''' </summary>
        Private Function GetView371() As KeyValuePair(Of String, String)
            ' The 3709 only sizes the builder's first buffer. Adding columns beyond that length
            ' costs a reallocation, and the returned text is unaffected.
            Dim viewBuilder As System.Text.StringBuilder = New System.Text.StringBuilder(3709)
            ' The leading line break and the "-- Constructing" comment follow the same rule as in
            ' GetView354. The vbCrLf after the comment keeps the [Models.tblResourceApplication]
            ' constructor out of the comment.
            viewBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblResourceApplications" & vbCrLf & "        [Models.tblR")
            viewBuilder.Append("esourceApplication](T1.tblResourceApplication_ResourceApplication, T1.tblResourc")
            viewBuilder.Append("eApplication_PupilID, T1.tblResourceApplication_CustomerContactID, T1.tblResourc")
            viewBuilder.Append("eApplication_Debtor, T1.tblResourceApplication_ResourceGroup, T1.tblResourceAppl")
            viewBuilder.Append("ication_ActivityRate, T1.tblResourceApplication_HireID, T1.tblResourceApplicatio")
            ' PayerRemission and Remission are separate properties, as are PayerRemissionAmt and
            ' RemissionAmt further on. Each pair maps to distinct columns, so the constructor
            ' order for each pair must stay as listed.
            viewBuilder.Append("n_PayerRemission, T1.tblResourceApplication_Remission, T1.tblResourceApplication")
            viewBuilder.Append("_Subsidy, T1.tblResourceApplication_InvoiceID, T1.tblResourceApplication_Receipt")
            viewBuilder.Append("ID, T1.tblResourceApplication_CustomerType, T1.tblResourceApplication_ChequeNo, ")
            viewBuilder.Append("T1.tblResourceApplication_PaymentNotes, T1.tblResourceApplication_ApplicationDat")
            viewBuilder.Append("e, T1.tblResourceApplication_StartDate, T1.tblResourceApplication_PaymentType, T")
            viewBuilder.Append("1.tblResourceApplication_PrintReceipt, T1.tblResourceApplication_HireCost, T1.tb")
            viewBuilder.Append("lResourceApplication_PayerRemissionAmt, T1.tblResourceApplication_RemissionAmt, ")
            ' SiblingAmt and SiblingDiscountAmt sit next to each other in the argument list. The
            ' inner SELECT keeps them in the same order, which makes it easy to check that the two
            ' lists match one for one.
            viewBuilder.Append("T1.tblResourceApplication_SiblingAmt, T1.tblResourceApplication_SiblingDiscountA")
            viewBuilder.Append("mt, T1.tblResourceApplication_SubsidyAmt, T1.tblResourceApplication_ReceiptNo, T")
            viewBuilder.Append("1.tblResourceApplication_ReceiptLineNo, T1.tblResourceApplication_Notes, T1.tblR")
            viewBuilder.Append("esourceApplication_BillingType, T1.tblResourceApplication_InvoiceSet, T1.tblReso")
            viewBuilder.Append("urceApplication_Funding, T1.tblResourceApplication_Department, T1.tblResourceApp")
            ' The closing parenthesis after PaidValue ends the 33-argument constructor. The
            ' subquery then starts with "T.ResourceApplicat", which is completed as
            ' ResourceApplication on the next fragment.
            viewBuilder.Append("lication_PaidValue)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ResourceApplicat")
            ' Inner aliases follow the pattern tblResourceApplication_ plus the store column name.
            ' For example, T.PupilID becomes tblResourceApplication_PupilID, the member the outer
            ' constructor reads from T1.
            viewBuilder.Append("ion AS tblResourceApplication_ResourceApplication, " & vbCrLf & "            T.PupilID AS tb")
            viewBuilder.Append("lResourceApplication_PupilID, " & vbCrLf & "            T.CustomerContactID AS tblResourceAp")
            viewBuilder.Append("plication_CustomerContactID, " & vbCrLf & "            T.Debtor AS tblResourceApplication_De")
            viewBuilder.Append("btor, " & vbCrLf & "            T.ResourceGroup AS tblResourceApplication_ResourceGroup, " & vbCrLf & " ")
            viewBuilder.Append("           T.ActivityRate AS tblResourceApplication_ActivityRate, " & vbCrLf & "            ")
            viewBuilder.Append("T.HireID AS tblResourceApplication_HireID, " & vbCrLf & "            T.PayerRemission AS tbl")
            viewBuilder.Append("ResourceApplication_PayerRemission, " & vbCrLf & "            T.Remission AS tblResourceAppl")
            viewBuilder.Append("ication_Remission, " & vbCrLf & "            T.Subsidy AS tblResourceApplication_Subsidy, " & vbCrLf)
            viewBuilder.Append("            T.InvoiceID AS tblResourceApplication_InvoiceID, " & vbCrLf & "            T.Rec")
            viewBuilder.Append("eiptID AS tblResourceApplication_ReceiptID, " & vbCrLf & "            T.CustomerType AS tblR")
            viewBuilder.Append("esourceApplication_CustomerType, " & vbCrLf & "            T.ChequeNo AS tblResourceApplicat")
            viewBuilder.Append("ion_ChequeNo, " & vbCrLf & "            T.PaymentNotes AS tblResourceApplication_PaymentNote")
            ' ApplicationDate and StartDate are distinct date columns, each with its own alias.
            ' Both are passed positionally in that order.
            viewBuilder.Append("s, " & vbCrLf & "            T.ApplicationDate AS tblResourceApplication_ApplicationDate, " & vbCrLf)
            viewBuilder.Append("            T.StartDate AS tblResourceApplication_StartDate, " & vbCrLf & "            T.Pay")
            viewBuilder.Append("mentType AS tblResourceApplication_PaymentType, " & vbCrLf & "            T.PrintReceipt AS ")
            viewBuilder.Append("tblResourceApplication_PrintReceipt, " & vbCrLf & "            T.HireCost AS tblResourceAppl")
            viewBuilder.Append("ication_HireCost, " & vbCrLf & "            T.PayerRemissionAmt AS tblResourceApplication_Pa")
            viewBuilder.Append("yerRemissionAmt, " & vbCrLf & "            T.RemissionAmt AS tblResourceApplication_Remissio")
            viewBuilder.Append("nAmt, " & vbCrLf & "            T.SiblingAmt AS tblResourceApplication_SiblingAmt, " & vbCrLf & "       ")
            viewBuilder.Append("     T.SiblingDiscountAmt AS tblResourceApplication_SiblingDiscountAmt, " & vbCrLf & "      ")
            viewBuilder.Append("      T.SubsidyAmt AS tblResourceApplication_SubsidyAmt, " & vbCrLf & "            T.Receipt")
            viewBuilder.Append("No AS tblResourceApplication_ReceiptNo, " & vbCrLf & "            T.ReceiptLineNo AS tblReso")
            viewBuilder.Append("urceApplication_ReceiptLineNo, " & vbCrLf & "            T.Notes AS tblResourceApplication_N")
            viewBuilder.Append("otes, " & vbCrLf & "            T.BillingType AS tblResourceApplication_BillingType, " & vbCrLf & "     ")
            viewBuilder.Append("       T.InvoiceSet AS tblResourceApplication_InvoiceSet, " & vbCrLf & "            T.Fundin")
            viewBuilder.Append("g AS tblResourceApplication_Funding, " & vbCrLf & "            T.Department AS tblResourceAp")
            viewBuilder.Append("plication_Department, " & vbCrLf & "            T.PaidValue AS tblResourceApplication_PaidVa")
            ' The constant True AS _from0 column and the FROM clause close the subquery. The table
            ' name is split across fragments as "tblResource" plus "Application", giving
            ' tblResourceApplication.
            viewBuilder.Append("lue, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblResource")
            viewBuilder.Append("Application AS T" & vbCrLf & "    ) AS T1")
            ' The key tblResourceApplications names the plural entity set, and the built string is
            ' returned only after all fragments have been appended.
            Return New KeyValuePair(Of String, String)("Entities.tblResourceApplications", viewBuilder.ToString)
        End Function

        ''' <summary>
        ''' Builds the view for tblResourceCategories from four columns of tblResourceCategory.
        ''' ResourceCategoryType is the third constructor argument.
        ''' </summary>
        Private Function GetView372() As KeyValuePair(Of String, String)
            ' This is a single-literal view like GetView355. Its constructor and its inner SELECT
            ' list the same four columns in the same order, ending with Archive.
            Return New KeyValuePair(Of String, String)("Entities.tblResourceCategories", vbCrLf &
                "    SELECT VALUE -- Constructing tblResourceCategories" & vbCrLf &
                "        [Models.tblResourceCategory](T1.tblResourceCategory_ResourceCategory, T1.tblResourceCategory_ResourceCategoryDsc, T1.tblResourceCategory_ResourceCategoryType, T1.tblResourceCategory_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ResourceCategory AS tblResourceCategory_ResourceCategory, " & vbCrLf &
                "            T.ResourceCategoryDsc AS tblResourceCategory_ResourceCategoryDsc, " & vbCrLf &
                "            T.ResourceCategoryType AS tblResourceCategory_ResourceCategoryType, " & vbCrLf &
                "            T.Archive AS tblResourceCategory_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblResourceCategory AS T" & vbCrLf &
                "    ) AS T1")
        End Function
    End Class
End Namespace
