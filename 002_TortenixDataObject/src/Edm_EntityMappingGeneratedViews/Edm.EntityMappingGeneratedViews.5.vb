' Supplies Entity Framework with mapping views as ready-made Entity SQL text, one for each
' conceptual entity set, so each set knows how to build its entities from a store table. The class
' inherits EntityViewContainer, and each private GetViewNNN function returns one view as a
' KeyValuePair. The Key is the container-qualified set name, such as "Entities.tblSummons", and
' the Value is the query text. Every query has the same two-level shape: an inner SELECT gives
' each store column of T a prefixed alias, and an outer SELECT VALUE passes those aliases, in
' order, to a positional type constructor. The functions share no state and rebuild their text on
' every call, so the order of calls does not matter.
Namespace Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
    Inherits Global.System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the view for the tblSubscriptionApplications set with a StringBuilder rather than one
    ''' literal. The Append fragments are cut at a fixed width, not at token boundaries, so one
    ''' identifier can span two calls. For example,
    ''' "...tblSubscriptionApplication_SubscriptionApplicatio" followed by "nID, ..." joins into
    ''' tblSubscriptionApplication_SubscriptionApplicationID. When editing, reason about the joined
    ''' text, not about a single fragment.
    ''' </summary>
    Private Function GetView388() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The capacity 4846 only presizes the buffer. If an edit makes the query longer,
        ' StringBuilder grows by itself, so a longer query cannot fail here; it only costs an
        ' extra reallocation.
        Dim builder = New Global.System.Text.StringBuilder(4846)
        ' "--" starts an Entity SQL comment that runs to the end of its line. The vbCrLf right
        ' after "Constructing tblSubscriptionApplications" ends that comment, so the type
        ' constructor that follows is parsed as query text. Removing that line break would turn
        ' the rest of the query into comment.
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblSubscriptionApplications" & vbCrLf & "        [Models.")
        ' Arguments of [Models.tblSubscriptionApplication](...) bind to the entity type's members
        ' by position, not by alias name. Inserting, dropping or swapping an argument here shifts
        ' every later value onto the wrong property, even though each alias still resolves.
        builder.Append("tblSubscriptionApplication](T1.tblSubscriptionApplication_SubscriptionApplicatio")
        builder.Append("nID, T1.tblSubscriptionApplication_SubscriptionID, T1.tblSubscriptionApplication")
        builder.Append("_SubscriptionMemberID, T1.tblSubscriptionApplication_BillingPeriodID, T1.tblSubs")
        builder.Append("criptionApplication_PupilID, T1.tblSubscriptionApplication_DebtorID, T1.tblSubsc")
        builder.Append("riptionApplication_ActivityRateID, T1.tblSubscriptionApplication_RemissionID, T1")
        builder.Append(".tblSubscriptionApplication_SponsorID, T1.tblSubscriptionApplication_SponsorInvo")
        builder.Append("iceTransID, T1.tblSubscriptionApplication_PayerRemissionID, T1.tblSubscriptionAp")
        builder.Append("plication_InvoiceTransID, T1.tblSubscriptionApplication_FundingID, T1.tblSubscri")
        builder.Append("ptionApplication_PayerRemissionAmt, T1.tblSubscriptionApplication_RemissionAmt, ")
        builder.Append("T1.tblSubscriptionApplication_SiblingDiscountAmt, T1.tblSubscriptionApplication_")
        builder.Append("MultiMemberDiscount, T1.tblSubscriptionApplication_StartDate, T1.tblSubscription")
        builder.Append("Application_Notes, T1.tblSubscriptionApplication_Charge, T1.tblSubscriptionAppli")
        builder.Append("cation_EnrolmentFee, T1.tblSubscriptionApplication_GoodsValue, T1.tblSubscriptio")
        builder.Append("nApplication_VATValue, T1.tblSubscriptionApplication_Status, T1.tblSubscriptionA")
        builder.Append("pplication_CalculationDsc, T1.tblSubscriptionApplication_BillingNarrative, T1.tb")
        builder.Append("lSubscriptionApplication_BillingFromDate, T1.tblSubscriptionApplication_Sponsor,")
        builder.Append(" T1.tblSubscriptionApplication_SponsorAmt, T1.tblSubscriptionApplication_PaidWit")
        builder.Append("hApplication, T1.tblSubscriptionApplication_PaymentType, T1.tblSubscriptionAppli")
        builder.Append("cation_PaymentNotes, T1.tblSubscriptionApplication_ChequeNo, T1.tblSubscriptionA")
        builder.Append("pplication_InvoiceSetID, T1.tblSubscriptionApplication_VATCode, T1.tblSubscripti")
        builder.Append("onApplication_TransNo, T1.tblSubscriptionApplication_LedgerCodeID, T1.tblSubscri")
        builder.Append("ptionApplication_Department, T1.tblSubscriptionApplication_SubscriptionName)" & vbCrLf & "    ")
        ' The inner SELECT renames each store column of T to
        ' "tblSubscriptionApplication_<column>", and the outer constructor reads only those
        ' aliases through T1. A column added or renamed must therefore be spelled identically in
        ' both places. Otherwise the alias cannot be resolved when the view text is parsed.
        builder.Append("FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SubscriptionApplicationID AS tblSubscri")
        builder.Append("ptionApplication_SubscriptionApplicationID, " & vbCrLf & "            T.SubscriptionID AS tb")
        builder.Append("lSubscriptionApplication_SubscriptionID, " & vbCrLf & "            T.SubscriptionMemberID AS")
        builder.Append(" tblSubscriptionApplication_SubscriptionMemberID, " & vbCrLf & "            T.BillingPeriodI")
        builder.Append("D AS tblSubscriptionApplication_BillingPeriodID, " & vbCrLf & "            T.PupilID AS tblS")
        builder.Append("ubscriptionApplication_PupilID, " & vbCrLf & "            T.DebtorID AS tblSubscriptionAppli")
        builder.Append("cation_DebtorID, " & vbCrLf & "            T.ActivityRateID AS tblSubscriptionApplication_Ac")
        builder.Append("tivityRateID, " & vbCrLf & "            T.RemissionID AS tblSubscriptionApplication_Remissio")
        builder.Append("nID, " & vbCrLf & "            T.SponsorID AS tblSubscriptionApplication_SponsorID, " & vbCrLf & "      ")
        builder.Append("      T.SponsorInvoiceTransID AS tblSubscriptionApplication_SponsorInvoiceTransI")
        builder.Append("D, " & vbCrLf & "            T.PayerRemissionID AS tblSubscriptionApplication_PayerRemission")
        builder.Append("ID, " & vbCrLf & "            T.InvoiceTransID AS tblSubscriptionApplication_InvoiceTransID,")
        builder.Append(" " & vbCrLf & "            T.FundingID AS tblSubscriptionApplication_FundingID, " & vbCrLf & "          ")
        ' Only the order inside the outer constructor matters for binding. The order of these
        ' aliased columns in the inner SELECT is free, because the outer query refers to them by
        ' name. It happens to match the constructor order here, which makes the two lists easy to
        ' compare.
        builder.Append("  T.PayerRemissionAmt AS tblSubscriptionApplication_PayerRemissionAmt, " & vbCrLf & "       ")
        builder.Append("     T.RemissionAmt AS tblSubscriptionApplication_RemissionAmt, " & vbCrLf & "            T.")
        builder.Append("SiblingDiscountAmt AS tblSubscriptionApplication_SiblingDiscountAmt, " & vbCrLf & "         ")
        builder.Append("   T.MultiMemberDiscount AS tblSubscriptionApplication_MultiMemberDiscount, " & vbCrLf & "  ")
        builder.Append("          T.StartDate AS tblSubscriptionApplication_StartDate, " & vbCrLf & "            T.N")
        builder.Append("otes AS tblSubscriptionApplication_Notes, " & vbCrLf & "            T.Charge AS tblSubscript")
        builder.Append("ionApplication_Charge, " & vbCrLf & "            T.EnrolmentFee AS tblSubscriptionApplicatio")
        builder.Append("n_EnrolmentFee, " & vbCrLf & "            T.GoodsValue AS tblSubscriptionApplication_GoodsVa")
        builder.Append("lue, " & vbCrLf & "            T.VATValue AS tblSubscriptionApplication_VATValue, " & vbCrLf & "        ")
        builder.Append("    T.Status AS tblSubscriptionApplication_Status, " & vbCrLf & "            T.CalculationDs")
        builder.Append("c AS tblSubscriptionApplication_CalculationDsc, " & vbCrLf & "            T.BillingNarrative")
        builder.Append(" AS tblSubscriptionApplication_BillingNarrative, " & vbCrLf & "            T.BillingFromDate")
        builder.Append(" AS tblSubscriptionApplication_BillingFromDate, " & vbCrLf & "            T.Sponsor AS tblSu")
        builder.Append("bscriptionApplication_Sponsor, " & vbCrLf & "            T.SponsorAmt AS tblSubscriptionAppl")
        builder.Append("ication_SponsorAmt, " & vbCrLf & "            T.PaidWithApplication AS tblSubscriptionApplic")
        builder.Append("ation_PaidWithApplication, " & vbCrLf & "            T.PaymentType AS tblSubscriptionApplica")
        builder.Append("tion_PaymentType, " & vbCrLf & "            T.PaymentNotes AS tblSubscriptionApplication_Pay")
        builder.Append("mentNotes, " & vbCrLf & "            T.ChequeNo AS tblSubscriptionApplication_ChequeNo, " & vbCrLf & "  ")
        builder.Append("          T.InvoiceSetID AS tblSubscriptionApplication_InvoiceSetID, " & vbCrLf & "         ")
        builder.Append("   T.VATCode AS tblSubscriptionApplication_VATCode, " & vbCrLf & "            T.TransNo AS t")
        builder.Append("blSubscriptionApplication_TransNo, " & vbCrLf & "            T.LedgerCodeID AS tblSubscripti")
        builder.Append("onApplication_LedgerCodeID, " & vbCrLf & "            T.Department AS tblSubscriptionApplica")
        builder.Append("tion_Department, " & vbCrLf & "            T.SubscriptionName AS tblSubscriptionApplication_")
        ' The constant column _from0 is projected on every row of the subquery. It is not among
        ' the constructor's arguments, so it never becomes an entity value.
        builder.Append("SubscriptionName, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContaine")
        ' ModelsStoreContainer.tblSubscriptionApplication names the store table in the singular,
        ' while the Key below uses the plural set name. The two names are independent, and each
        ' must match its own side of the model.
        builder.Append("r.tblSubscriptionApplication AS T" & vbCrLf & "    ) AS T1")
        ' The Key "Entities.tblSubscriptionApplications" says which entity set this query
        ' populates and must match that set's qualified name exactly. The Value is the fully
        ' joined query from the builder.
        result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSubscriptionApplications", builder.ToString())
        Return result
    End Function

    ''' <summary>
    ''' Same shape as GetView388, but the query is written as one concatenation of string constants
    ''' and vbCrLf, with no buffer. It therefore returns identical text on every call.
    ''' </summary>
    Private Function GetView389() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Eight columns map in the order SubscriptionMemberId, SubscriptionId, PupilID, StartDate,
        ' FinishDate, Notes, LeaveReason, PaidByDirectDebit. The "Id" casing on the first two
        ' follows this table's own column names and differs from the "ID" spelling used in the
        ' other views, so keep each name as it stands.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSubscriptionMembers", "" & vbCrLf & "    SELECT VALUE -- Constructing tblSubscriptionMembers" & vbCrLf & "        [Models.tblSubscriptionMember](T1.tblSubscriptionMember_SubscriptionMemberId, T1.tblSubscriptionMember_SubscriptionId, T1.tblSubscriptionMember_PupilID, T1.tblSubscriptionMember_StartDate, T1.tblSubscriptionMember_FinishDate, T1.tblSubscriptionMember_Notes, T1.tblSubscriptionMember_LeaveReason, T1.tblSubscriptionMember_PaidByDirectDebit)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SubscriptionMemberId AS tblSubscriptionMember_SubscriptionMemberId, " & vbCrLf & "            T.SubscriptionId AS tblSubscriptionMember_SubscriptionId, " & vbCrLf & "            T.PupilID AS tblSubscriptionMember_PupilID, " & vbCrLf & "            T.StartDate AS tblSubscriptionMember_StartDate, " & vbCrLf & "            T.FinishDate AS tblSubscriptionMember_FinishDate, " & vbCrLf & "            T.Notes AS tblSubscriptionMember_Notes, " & vbCrLf & "            T.LeaveReason AS tblSubscriptionMember_LeaveReason, " & vbCrLf & "            T.PaidByDirectDebit AS tblSubscriptionMember_PaidByDirectDebit, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblSubscriptionMember AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblSubscriptionMemberBillingPeriods view in the same fragmented StringBuilder
    ''' style as GetView388. The capacity 3547 is only an initial size and does not limit the
    ''' query's length.
    ''' </summary>
    Private Function GetView390() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim builder = New Global.System.Text.StringBuilder(3547)
        ' The vbCrLf after the "-- Constructing" text ends the Entity SQL line comment, so the
        ' constructor on the following fragments is parsed as query text.
        builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblSubscriptionMemberBillingPeriods" & vbCrLf & "        ")
        ' Arguments bind by position to the members of Models.tblSubscriptionMemberBillingPeriod.
        ' The order runs from the key SubscriptionMemberBillingPeriod through Charge and the
        ' discount amounts, and ends with SponsorInvoiceTransID. Any change to the entity type's
        ' member order must be mirrored here.
        builder.Append("[Models.tblSubscriptionMemberBillingPeriod](T1.tblSubscriptionMemberBillingPerio")
        builder.Append("d_SubscriptionMemberBillingPeriod, T1.tblSubscriptionMemberBillingPeriod_Subscri")
        builder.Append("ptionMemberID, T1.tblSubscriptionMemberBillingPeriod_BillingPeriod, T1.tblSubscr")
        builder.Append("iptionMemberBillingPeriod_ActivityRate, T1.tblSubscriptionMemberBillingPeriod_Pa")
        builder.Append("yerRemission, T1.tblSubscriptionMemberBillingPeriod_Remission, T1.tblSubscriptio")
        builder.Append("nMemberBillingPeriod_Charge, T1.tblSubscriptionMemberBillingPeriod_PayerRemissio")
        builder.Append("nAmt, T1.tblSubscriptionMemberBillingPeriod_RemissionAmt, T1.tblSubscriptionMemb")
        builder.Append("erBillingPeriod_SiblingDiscountAmt, T1.tblSubscriptionMemberBillingPeriod_MultiM")
        builder.Append("emberDiscount, T1.tblSubscriptionMemberBillingPeriod_EnrolmentFee, T1.tblSubscri")
        builder.Append("ptionMemberBillingPeriod_GoodsValue, T1.tblSubscriptionMemberBillingPeriod_VATVa")
        builder.Append("lue, T1.tblSubscriptionMemberBillingPeriod_Status, T1.tblSubscriptionMemberBilli")
        builder.Append("ngPeriod_CalculationDsc, T1.tblSubscriptionMemberBillingPeriod_BillingNarrative,")
        builder.Append(" T1.tblSubscriptionMemberBillingPeriod_Debtor, T1.tblSubscriptionMemberBillingPe")
        builder.Append("riod_InvoiceTransID, T1.tblSubscriptionMemberBillingPeriod_Funding, T1.tblSubscr")
        builder.Append("iptionMemberBillingPeriod_BillingFromDate, T1.tblSubscriptionMemberBillingPeriod")
        builder.Append("_Sponsor, T1.tblSubscriptionMemberBillingPeriod_SponsorAmt, T1.tblSubscriptionMe")
        ' This fragment closes the constructor's parentheses and opens the subquery. When
        ' fragments are rejoined or edited, the parentheses and the "FROM (" ... ") AS T1" pair
        ' must stay balanced across Append calls.
        builder.Append("mberBillingPeriod_SponsorInvoiceTransID)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT ")
        ' Several store columns here carry no ID suffix, among them
        ' SubscriptionMemberBillingPeriod, BillingPeriod, ActivityRate, Remission, Debtor, Funding
        ' and Sponsor. The aliases copy those store names unchanged, so they must not be aligned
        ' with the "...ID" names in the applications view.
        builder.Append(vbCrLf & "            T.SubscriptionMemberBillingPeriod AS tblSubscriptionMemberBillingPeriod_Subsc")
        builder.Append("riptionMemberBillingPeriod, " & vbCrLf & "            T.SubscriptionMemberID AS tblSubscript")
        builder.Append("ionMemberBillingPeriod_SubscriptionMemberID, " & vbCrLf & "            T.BillingPeriod AS tb")
        builder.Append("lSubscriptionMemberBillingPeriod_BillingPeriod, " & vbCrLf & "            T.ActivityRate AS ")
        builder.Append("tblSubscriptionMemberBillingPeriod_ActivityRate, " & vbCrLf & "            T.PayerRemission ")
        builder.Append("AS tblSubscriptionMemberBillingPeriod_PayerRemission, " & vbCrLf & "            T.Remission ")
        builder.Append("AS tblSubscriptionMemberBillingPeriod_Remission, " & vbCrLf & "            T.Charge AS tblSu")
        builder.Append("bscriptionMemberBillingPeriod_Charge, " & vbCrLf & "            T.PayerRemissionAmt AS tblSu")
        builder.Append("bscriptionMemberBillingPeriod_PayerRemissionAmt, " & vbCrLf & "            T.RemissionAmt AS")
        builder.Append(" tblSubscriptionMemberBillingPeriod_RemissionAmt, " & vbCrLf & "            T.SiblingDiscoun")
        builder.Append("tAmt AS tblSubscriptionMemberBillingPeriod_SiblingDiscountAmt, " & vbCrLf & "            T.M")
        ' These two Appends end with vbCrLf, and the next fragment supplies the indentation. Line
        ' breaks and spaces only lay out the text and do not change what the query means.
        builder.Append("ultiMemberDiscount AS tblSubscriptionMemberBillingPeriod_MultiMemberDiscount, " & vbCrLf)
        builder.Append("            T.EnrolmentFee AS tblSubscriptionMemberBillingPeriod_EnrolmentFee, " & vbCrLf)
        builder.Append("            T.GoodsValue AS tblSubscriptionMemberBillingPeriod_GoodsValue, " & vbCrLf & "           ")
        builder.Append(" T.VATValue AS tblSubscriptionMemberBillingPeriod_VATValue, " & vbCrLf & "            T.Status AS ")
        builder.Append("tblSubscriptionMemberBillingPeriod_Status, " & vbCrLf & "            T.Calcul")
        builder.Append("ationDsc AS tblSubscriptionMemberBillingPeriod_CalculationDsc, " & vbCrLf & "            T.B")
        builder.Append("illingNarrative AS tblSubscriptionMemberBillingPeriod_BillingNarrative, " & vbCrLf & "      ")
        builder.Append("      T.Debtor AS tblSubscriptionMemberBillingPeriod_Debtor, " & vbCrLf & "            T.Inv")
        builder.Append("oiceTransID AS tblSubscriptionMemberBillingPeriod_InvoiceTransID, " & vbCrLf & "            ")
        builder.Append("T.Funding AS tblSubscriptionMemberBillingPeriod_Funding, " & vbCrLf & "            T.Billing")
        builder.Append("FromDate AS tblSubscriptionMemberBillingPeriod_BillingFromDate, " & vbCrLf & "            T.")
        builder.Append("Sponsor AS tblSubscriptionMemberBillingPeriod_Sponsor, " & vbCrLf & "            T.SponsorAm")
        builder.Append("t AS tblSubscriptionMemberBillingPeriod_SponsorAmt, " & vbCrLf & "            T.SponsorInvoi")
        builder.Append("ceTransID AS tblSubscriptionMemberBillingPeriod_SponsorInvoiceTransID, " & vbCrLf & "       ")
        ' The subquery reads the store table
        ' ModelsStoreContainer.tblSubscriptionMemberBillingPeriod, named in the singular, and
        ' exposes it to the outer constructor under the alias T1.
        builder.Append("     True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblSubscriptionMemberBill")
        builder.Append("ingPeriod AS T" & vbCrLf & "    ) AS T1")
        ' The Key uses the plural set name "Entities.tblSubscriptionMemberBillingPeriods", which
        ' has to match the conceptual set, not the store table.
        result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSubscriptionMemberBillingPeriods", builder.ToString())
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblSubsidies view from one constant string. Only the set name uses the irregular
    ''' plural "Subsidies"; the type Models.tblSubsidy and the store table tblSubsidy are both
    ''' singular.
    ''' </summary>
    Private Function GetView391() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Seven columns, from the key Subsidy through Archive, are passed positionally. For
        ' example, SubsidyValue is the fourth argument, so it binds to the fourth member of
        ' tblSubsidy.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSubsidies", "" & vbCrLf & "    SELECT VALUE -- Constructing tblSubsidies" & vbCrLf & "        [Models.tblSubsidy](T1.tblSubsidy_Subsidy, T1.tblSubsidy_SubsidyDsc, T1.tblSubsidy_SubsidyType, T1.tblSubsidy_SubsidyValue, T1.tblSubsidy_SubsidyApplied, T1.tblSubsidy_NoOfTerms, T1.tblSubsidy_Archive)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Subsidy AS tblSubsidy_Subsidy, " & vbCrLf & "            T.SubsidyDsc AS tblSubsidy_SubsidyDsc, " & vbCrLf & "            T.SubsidyType AS tblSubsidy_SubsidyType, " & vbCrLf & "            T.SubsidyValue AS tblSubsidy_SubsidyValue, " & vbCrLf & "            T.SubsidyApplied AS tblSubsidy_SubsidyApplied, " & vbCrLf & "            T.NoOfTerms AS tblSubsidy_NoOfTerms, " & vbCrLf & "            T.Archive AS tblSubsidy_Archive, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblSubsidy AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblSummons view. The set name and the store table are both tblSummons, while the
    ''' constructed type is Models.tblSummon. That asymmetry is intended by the mapping and must be
    ''' kept when editing.
    ''' </summary>
    Private Function GetView392() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Eight columns map in order, starting with the key SummonsID. The column Debtor has no ID
        ' suffix, and the alias keeps the store name exactly.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblSummons", "" & vbCrLf & "    SELECT VALUE -- Constructing tblSummons" & vbCrLf & "        [Models.tblSummon](T1.tblSummon_SummonsID, T1.tblSummon_Debtor, T1.tblSummon_CreateDate, T1.tblSummon_Reference, T1.tblSummon_JudgementDate, T1.tblSummon_JudgementCost, T1.tblSummon_Notes, T1.tblSummon_SatisfiedDate)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SummonsID AS tblSummon_SummonsID, " & vbCrLf & "            T.Debtor AS tblSummon_Debtor, " & vbCrLf & "            T.CreateDate AS tblSummon_CreateDate, " & vbCrLf & "            T.Reference AS tblSummon_Reference, " & vbCrLf & "            T.JudgementDate AS tblSummon_JudgementDate, " & vbCrLf & "            T.JudgementCost AS tblSummon_JudgementCost, " & vbCrLf & "            T.Notes AS tblSummon_Notes, " & vbCrLf & "            T.SatisfiedDate AS tblSummon_SatisfiedDate, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblSummons AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblTaskResults view from the singular store table tblTaskResult. Nine columns are
    ''' passed positionally.
    ''' </summary>
    Private Function GetView393() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Colour and ColourHex are separate store columns, each with its own alias and constructor
        ' argument. Removing either one shifts every later argument, such as AvailableOnline, onto
        ' the wrong member.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTaskResults", "" & vbCrLf & "    SELECT VALUE -- Constructing tblTaskResults" & vbCrLf & "        [Models.tblTaskResult](T1.tblTaskResult_TaskResult, T1.tblTaskResult_TaskResultDsc, T1.tblTaskResult_Colour, T1.tblTaskResult_PayTeacher, T1.tblTaskResult_ChargeCustomer, T1.tblTaskResult_MakeupRequired, T1.tblTaskResult_Archive, T1.tblTaskResult_ColourHex, T1.tblTaskResult_AvailableOnline)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TaskResult AS tblTaskResult_TaskResult, " & vbCrLf & "            T.TaskResultDsc AS tblTaskResult_TaskResultDsc, " & vbCrLf & "            T.Colour AS tblTaskResult_Colour, " & vbCrLf & "            T.PayTeacher AS tblTaskResult_PayTeacher, " & vbCrLf & "            T.ChargeCustomer AS tblTaskResult_ChargeCustomer, " & vbCrLf & "            T.MakeupRequired AS tblTaskResult_MakeupRequired, " & vbCrLf & "            T.Archive AS tblTaskResult_Archive, " & vbCrLf & "            T.ColourHex AS tblTaskResult_ColourHex, " & vbCrLf & "            T.AvailableOnline AS tblTaskResult_AvailableOnline, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblTaskResult AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblTeacherActivities view. Unlike the other views, the store table here is also
    ''' plural (tblTeacherActivities), so the FROM clause and the Key share the same trailing name.
    ''' </summary>
    Private Function GetView394() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The constructor starts with TeacherID and puts TeacherActivity last. Because binding is
        ' positional, this order must follow the type's member order and must not be rearranged to
        ' put the TeacherActivity column first.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTeacherActivities", "" & vbCrLf & "    SELECT VALUE -- Constructing tblTeacherActivities" & vbCrLf & "        [Models.tblTeacherActivity](T1.tblTeacherActivity_TeacherID, T1.tblTeacherActivity_Activity, T1.tblTeacherActivity_SequenceNo, T1.tblTeacherActivity_FromAssessment, T1.tblTeacherActivity_ToAssessment, T1.tblTeacherActivity_TeacherActivity)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TeacherID AS tblTeacherActivity_TeacherID, " & vbCrLf & "            T.Activity AS tblTeacherActivity_Activity, " & vbCrLf & "            T.SequenceNo AS tblTeacherActivity_SequenceNo, " & vbCrLf & "            T.FromAssessment AS tblTeacherActivity_FromAssessment, " & vbCrLf & "            T.ToAssessment AS tblTeacherActivity_ToAssessment, " & vbCrLf & "            T.TeacherActivity AS tblTeacherActivity_TeacherActivity, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblTeacherActivities AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblTeacherContracts view. It maps three columns, TeacherContract,
    ''' TeacherContractDsc and Archive, from the singular store table tblTeacherContract.
    ''' </summary>
    Private Function GetView395() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTeacherContracts", "" & vbCrLf & "    SELECT VALUE -- Constructing tblTeacherContracts" & vbCrLf & "        [Models.tblTeacherContract](T1.tblTeacherContract_TeacherContract, T1.tblTeacherContract_TeacherContractDsc, T1.tblTeacherContract_Archive)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TeacherContract AS tblTeacherContract_TeacherContract, " & vbCrLf & "            T.TeacherContractDsc AS tblTeacherContract_TeacherContractDsc, " & vbCrLf & "            T.Archive AS tblTeacherContract_Archive, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblTeacherContract AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds the tblTeacherContractLineDetails view. Twelve columns, from
    ''' TeacherContractLineDetail through PayScale, are passed to the constructor in the same order
    ''' as the inner SELECT. TeacherId keeps this table's lower-case "d".
    ''' </summary>
    Private Function GetView396() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' PayScalePoint and PayScale are separate columns and sit at different positions.
        ' PayScalePoint comes tenth and PayScale twelfth, so swapping them in the constructor
        ' would silently exchange their values.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblTeacherContractLineDetails", "" & vbCrLf & "    SELECT VALUE -- Constructing tblTeacherContractLineDetails" & vbCrLf & "        [Models.tblTeacherContractLineDetail](T1.tblTeacherContractLineDetail_TeacherContractLineDetail, T1.tblTeacherContractLineDetail_Schedule, T1.tblTeacherContractLineDetail_TeacherId, T1.tblTeacherContractLineDetail_TeacherDuration, T1.tblTeacherContractLineDetail_Offset, T1.tblTeacherContractLineDetail_BreakTime, T1.tblTeacherContractLineDetail_TravelTime, T1.tblTeacherContractLineDetail_TravelMileage, T1.tblTeacherContractLineDetail_TeacherPaymentType, T1.tblTeacherContractLineDetail_PayScalePoint, T1.tblTeacherContractLineDetail_AdhocPayment, T1.tblTeacherContractLineDetail_PayScale)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TeacherContractLineDetail AS tblTeacherContractLineDetail_TeacherContractLineDetail, " & vbCrLf & "            T.Schedule AS tblTeacherContractLineDetail_Schedule, " & vbCrLf & "            T.TeacherId AS tblTeacherContractLineDetail_TeacherId, " & vbCrLf & "            T.TeacherDuration AS tblTeacherContractLineDetail_TeacherDuration, " & vbCrLf & "            T.Offset AS tblTeacherContractLineDetail_Offset, " & vbCrLf & "            T.BreakTime AS tblTeacherContractLineDetail_BreakTime, " & vbCrLf & "            T.TravelTime AS tblTeacherContractLineDetail_TravelTime, " & vbCrLf & "            T.TravelMileage AS tblTeacherContractLineDetail_TravelMileage, " & vbCrLf & "            T.TeacherPaymentType AS tblTeacherContractLineDetail_TeacherPaymentType, " & vbCrLf & "            T.PayScalePoint AS tblTeacherContractLineDetail_PayScalePoint, " & vbCrLf & "            T.AdhocPayment AS tblTeacherContractLineDetail_AdhocPayment, " & vbCrLf & "            T.PayScale AS tblTeacherContractLineDetail_PayScale, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tblTeacherContractLineDetail AS T" & vbCrLf & "    ) AS T1")
        Return result
    End Function
End Class
End Namespace
