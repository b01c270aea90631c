' Supplies Entity SQL view definitions for two pairs of entity sets: pupil subscriptions and the
' pupil waiting list. Each method returns its extent name paired with the view text. In each pair,
' one method describes the store-side set (ModelsStoreContainer) in terms of the conceptual set
' (Entities), and the other does the reverse. The two halves of a pair must therefore stay mirror
' images, with the same columns in the same positions, read from the opposite container. Every
' method assembles its string in a local StringBuilder from fixed fragments and shares no state
' with the others, so calling order and repeat calls make no difference.
Namespace Edm_EntityMappingGeneratedViews

    ''' <summary>
    ''' The type contains views (either pre-generated or expanded at run-time) for a specific pair of Object Context and extent name.
    ''' </summary>
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ' View for the entity set ModelsStoreContainer.vwPupilSubscriptions
        Private Function GetView566() As KeyValuePair(Of String, String)
            ' The number is only the buffer's starting capacity. If the appended text runs longer,
            ' StringBuilder grows by itself, so editing the query text never requires touching
            ' this value for the result to stay correct.
            Dim stringBuilder As New System.Text.StringBuilder(5226)
            ' The -- starts an Entity SQL comment that runs to the end of its line, which is why a
            ' vbCrLf follows it at once. Without that line break, the type constructor on the next
            ' line would become part of the comment and SELECT VALUE would have nothing to return.
            stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilSubscriptions" & vbCrLf & "        [Models.Store.v")
            ' Fragments are cut at fixed widths, often in the middle of an identifier: the type
            ' name here is split as [Models.Store.v plus wPupilSubscriptions]. Only the joined
            ' text of all Append calls has meaning. When renaming a column, search the
            ' concatenated query rather than a single fragment, or part of a name may be left
            ' behind.
            stringBuilder.Append("wPupilSubscriptions](T1.vwPupilSubscriptions_SubscriptionId, T1.vwPupilSubscript")
            stringBuilder.Append("ions_Name, T1.vwPupilSubscriptions_CentreAttendance, T1.vwPupilSubscriptions_Gro")
            stringBuilder.Append("upMembership, T1.vwPupilSubscriptions_BillingType, T1.vwPupilSubscriptions_Billi")
            stringBuilder.Append("ngTypeDsc, T1.vwPupilSubscriptions_SubscriptionLedgerCode, T1.vwPupilSubscriptio")
            stringBuilder.Append("ns_SubscriptionLedgerCodeDsc, T1.vwPupilSubscriptions_SubscriptionLedgerCodeShor")
            stringBuilder.Append("tDsc, T1.vwPupilSubscriptions_Department, T1.vwPupilSubscriptions_DepartmentDsc,")
            ' The [Models.Store.vwPupilSubscriptions](...) constructor takes its arguments by
            ' position, in the property order declared for that type. The 44 arguments, from
            ' SubscriptionId through Sponsor, must keep that order. Swapping two of them would put
            ' one column's value into another property, or make the view fail to compile if their
            ' types differ.
            stringBuilder.Append(" T1.vwPupilSubscriptions_DefaultActivityRate, T1.vwPupilSubscriptions_DefaultAct")
            stringBuilder.Append("ivityRateDsc, T1.vwPupilSubscriptions_SubscriptionMemberId, T1.vwPupilSubscripti")
            stringBuilder.Append("ons_PupilID, T1.vwPupilSubscriptions_StartDate, T1.vwPupilSubscriptions_FinishDa")
            stringBuilder.Append("te, T1.vwPupilSubscriptions_LeaveReason, T1.vwPupilSubscriptions_LeaveReasonDsc,")
            stringBuilder.Append(" T1.vwPupilSubscriptions_PaidByDirectDebit, T1.vwPupilSubscriptions_Subscription")
            stringBuilder.Append("MemberNotes, T1.vwPupilSubscriptions_SubscriptionMemberBillingPeriod, T1.vwPupil")
            stringBuilder.Append("Subscriptions_ActivityRateDsc, T1.vwPupilSubscriptions_ActivityRate, T1.vwPupilS")
            stringBuilder.Append("ubscriptions_BillingPeriodDsc, T1.vwPupilSubscriptions_BillingPeriodFromDate, T1")
            stringBuilder.Append(".vwPupilSubscriptions_BillingPeriodToDate, T1.vwPupilSubscriptions_BillingPeriod")
            stringBuilder.Append("No, T1.vwPupilSubscriptions_BillingPeriodYear, T1.vwPupilSubscriptions_PayerRemi")
            stringBuilder.Append("ssion, T1.vwPupilSubscriptions_Remission, T1.vwPupilSubscriptions_Debtor, T1.vwP")
            stringBuilder.Append("upilSubscriptions_DebtorName, T1.vwPupilSubscriptions_DebtorAddressLine1, T1.vwP")
            stringBuilder.Append("upilSubscriptions_DebtorAddressLine2, T1.vwPupilSubscriptions_DebtorTown, T1.vwP")
            stringBuilder.Append("upilSubscriptions_DebtorCounty, T1.vwPupilSubscriptions_DebtorPostCode, T1.vwPup")
            stringBuilder.Append("ilSubscriptions_DebtorLandLine1, T1.vwPupilSubscriptions_DebtorMobile1, T1.vwPup")
            stringBuilder.Append("ilSubscriptions_DebtorEmail, T1.vwPupilSubscriptions_InvoiceTransID, T1.vwPupilS")
            ' The closing parenthesis ends the constructor's argument list, and FROM ( opens the
            ' subquery that supplies T1. Every T1.vwPupilSubscriptions_X named above must match an
            ' AS alias in that subquery exactly. Renaming an alias on only one side leaves a name
            ' that cannot be resolved when the view is parsed.
            stringBuilder.Append("ubscriptions_InvoiceTransNo, T1.vwPupilSubscriptions_Sponsor)" & vbCrLf & "    FROM (" & vbCrLf & "     ")
            ' The inner SELECT copies each column of T unchanged under a prefixed alias. There is
            ' no WHERE, join or computed expression, so each row of the source set yields exactly
            ' one row of this view.
            stringBuilder.Append("   SELECT " & vbCrLf & "            T.SubscriptionId AS vwPupilSubscriptions_SubscriptionId,")
            stringBuilder.Append(" " & vbCrLf & "            T.Name AS vwPupilSubscriptions_Name, " & vbCrLf & "            T.CentreAttend")
            stringBuilder.Append("ance AS vwPupilSubscriptions_CentreAttendance, " & vbCrLf & "            T.GroupMembership A")
            stringBuilder.Append("S vwPupilSubscriptions_GroupMembership, " & vbCrLf & "            T.BillingType AS vwPupilSu")
            stringBuilder.Append("bscriptions_BillingType, " & vbCrLf & "            T.BillingTypeDsc AS vwPupilSubscriptions_")
            stringBuilder.Append("BillingTypeDsc, " & vbCrLf & "            T.SubscriptionLedgerCode AS vwPupilSubscriptions_S")
            stringBuilder.Append("ubscriptionLedgerCode, " & vbCrLf & "            T.SubscriptionLedgerCodeDsc AS vwPupilSubsc")
            stringBuilder.Append("riptions_SubscriptionLedgerCodeDsc, " & vbCrLf & "            T.SubscriptionLedgerCodeShortD")
            stringBuilder.Append("sc AS vwPupilSubscriptions_SubscriptionLedgerCodeShortDsc, " & vbCrLf & "            T.Depar")
            stringBuilder.Append("tment AS vwPupilSubscriptions_Department, " & vbCrLf & "            T.DepartmentDsc AS vwPup")
            stringBuilder.Append("ilSubscriptions_DepartmentDsc, " & vbCrLf & "            T.DefaultActivityRate AS vwPupilSub")
            stringBuilder.Append("scriptions_DefaultActivityRate, " & vbCrLf & "            T.DefaultActivityRateDsc AS vwPupi")
            stringBuilder.Append("lSubscriptions_DefaultActivityRateDsc, " & vbCrLf & "            T.SubscriptionMemberId AS v")
            stringBuilder.Append("wPupilSubscriptions_SubscriptionMemberId, " & vbCrLf & "            T.PupilID AS vwPupilSubs")
            stringBuilder.Append("criptions_PupilID, " & vbCrLf & "            T.StartDate AS vwPupilSubscriptions_StartDate, ")
            ' The line break between StartDate and FinishDate falls across two calls: the previous
            ' fragment ends with a trailing comma and space, and this one begins with vbCrLf. Keep
            ' that boundary intact when merging or moving fragments, or two select items will end
            ' up on one line without their separator.
            stringBuilder.Append(vbCrLf & "            T.FinishDate AS vwPupilSubscriptions_FinishDate, " & vbCrLf & "            T.L")
            stringBuilder.Append("eaveReason AS vwPupilSubscriptions_LeaveReason, " & vbCrLf & "            T.LeaveReasonDsc A")
            stringBuilder.Append("S vwPupilSubscriptions_LeaveReasonDsc, " & vbCrLf & "            T.PaidByDirectDebit AS vwPu")
            stringBuilder.Append("pilSubscriptions_PaidByDirectDebit, " & vbCrLf & "            T.SubscriptionMemberNotes AS v")
            stringBuilder.Append("wPupilSubscriptions_SubscriptionMemberNotes, " & vbCrLf & "            T.SubscriptionMemberB")
            stringBuilder.Append("illingPeriod AS vwPupilSubscriptions_SubscriptionMemberBillingPeriod, " & vbCrLf & "        ")
            stringBuilder.Append("    T.ActivityRateDsc AS vwPupilSubscriptions_ActivityRateDsc, " & vbCrLf & "            T.A")
            stringBuilder.Append("ctivityRate AS vwPupilSubscriptions_ActivityRate, " & vbCrLf & "            T.BillingPeriodD")
            stringBuilder.Append("sc AS vwPupilSubscriptions_BillingPeriodDsc, " & vbCrLf & "            T.BillingPeriodFromDa")
            stringBuilder.Append("te AS vwPupilSubscriptions_BillingPeriodFromDate, " & vbCrLf & "            T.BillingPeriodT")
            stringBuilder.Append("oDate AS vwPupilSubscriptions_BillingPeriodToDate, " & vbCrLf & "            T.BillingPeriod")
            stringBuilder.Append("No AS vwPupilSubscriptions_BillingPeriodNo, " & vbCrLf & "            T.BillingPeriodYear AS")
            stringBuilder.Append(" vwPupilSubscriptions_BillingPeriodYear, " & vbCrLf & "            T.PayerRemission AS vwPup")
            stringBuilder.Append("ilSubscriptions_PayerRemission, " & vbCrLf & "            T.Remission AS vwPupilSubscription")
            stringBuilder.Append("s_Remission, " & vbCrLf & "            T.Debtor AS vwPupilSubscriptions_Debtor, " & vbCrLf & "          ")
            stringBuilder.Append("  T.DebtorName AS vwPupilSubscriptions_DebtorName, " & vbCrLf & "            T.DebtorAddress")
            stringBuilder.Append("Line1 AS vwPupilSubscriptions_DebtorAddressLine1, " & vbCrLf & "            T.DebtorAddressL")
            stringBuilder.Append("ine2 AS vwPupilSubscriptions_DebtorAddressLine2, " & vbCrLf & "            T.DebtorTown AS v")
            stringBuilder.Append("wPupilSubscriptions_DebtorTown, " & vbCrLf & "            T.DebtorCounty AS vwPupilSubscript")
            stringBuilder.Append("ions_DebtorCounty, " & vbCrLf & "            T.DebtorPostCode AS vwPupilSubscriptions_Debtor")
            stringBuilder.Append("PostCode, " & vbCrLf & "            T.DebtorLandLine1 AS vwPupilSubscriptions_DebtorLandLine")
            stringBuilder.Append("1, " & vbCrLf & "            T.DebtorMobile1 AS vwPupilSubscriptions_DebtorMobile1, " & vbCrLf & "      ")
            stringBuilder.Append("      T.DebtorEmail AS vwPupilSubscriptions_DebtorEmail, " & vbCrLf & "            T.Invoice")
            stringBuilder.Append("TransID AS vwPupilSubscriptions_InvoiceTransID, " & vbCrLf & "            T.InvoiceTransNo A")
            stringBuilder.Append("S vwPupilSubscriptions_InvoiceTransNo, " & vbCrLf & "            T.Sponsor AS vwPupilSubscri")
            ' Here the store-side set ModelsStoreContainer.vwPupilSubscriptions is defined from
            ' the conceptual set Entities.vwPupilSubscriptions. This is the update direction of
            ' the mapping: GetView567 reads the same pair of sets the other way round.
            stringBuilder.Append("ptions_Sponsor, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.vwPupilSubsc")
            ' T is the alias of the source extent inside the subquery and T1 is the alias of the
            ' whole subquery. The outer constructor refers only to T1 and the inner list only to
            ' T, so these two names must stay distinct.
            stringBuilder.Append("riptions AS T" & vbCrLf & "    ) AS T1")
            ' The key names the extent this view defines. It must match, character for character,
            ' the FROM target used by the partner view in GetView567, which reads
            ' ModelsStoreContainer.vwPupilSubscriptions.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilSubscriptions", stringBuilder.ToString())
        End Function

        ' View for the entity set Entities.vwPupilSubscriptions
        Private Function GetView567() As KeyValuePair(Of String, String)
            ' This is again only an initial capacity. Its value differs from GetView566 because
            ' the text differs: this view uses the type [Models.vwPupilSubscription], the alias
            ' prefix vwPupilSubscription_ without a trailing s, and a different FROM target. The
            ' builder expands if the text outgrows it.
            Dim stringBuilder As New System.Text.StringBuilder(5143)
            ' This view constructs the conceptual type Models.vwPupilSubscription, which has a
            ' singular name, while the entity set named in the comment and the key is the plural
            ' vwPupilSubscriptions. Type names and set names are separate identifiers here and
            ' must not be made to agree when editing.
            stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilSubscriptions" & vbCrLf & "        [Models.vwPupil")
            ' As in the store view, arguments are matched to Models.vwPupilSubscription's
            ' properties by position. They appear in the same column order as GetView566's
            ' constructor, from SubscriptionId to Sponsor. Adding or removing a column means
            ' changing both views of the pair at the same position.
            stringBuilder.Append("Subscription](T1.vwPupilSubscription_SubscriptionId, T1.vwPupilSubscription_Name")
            stringBuilder.Append(", T1.vwPupilSubscription_CentreAttendance, T1.vwPupilSubscription_GroupMembershi")
            stringBuilder.Append("p, T1.vwPupilSubscription_BillingType, T1.vwPupilSubscription_BillingTypeDsc, T1")
            stringBuilder.Append(".vwPupilSubscription_SubscriptionLedgerCode, T1.vwPupilSubscription_Subscription")
            stringBuilder.Append("LedgerCodeDsc, T1.vwPupilSubscription_SubscriptionLedgerCodeShortDsc, T1.vwPupil")
            stringBuilder.Append("Subscription_Department, T1.vwPupilSubscription_DepartmentDsc, T1.vwPupilSubscri")
            stringBuilder.Append("ption_DefaultActivityRate, T1.vwPupilSubscription_DefaultActivityRateDsc, T1.vwP")
            stringBuilder.Append("upilSubscription_SubscriptionMemberId, T1.vwPupilSubscription_PupilID, T1.vwPupi")
            stringBuilder.Append("lSubscription_StartDate, T1.vwPupilSubscription_FinishDate, T1.vwPupilSubscripti")
            stringBuilder.Append("on_LeaveReason, T1.vwPupilSubscription_LeaveReasonDsc, T1.vwPupilSubscription_Pa")
            stringBuilder.Append("idByDirectDebit, T1.vwPupilSubscription_SubscriptionMemberNotes, T1.vwPupilSubsc")
            stringBuilder.Append("ription_SubscriptionMemberBillingPeriod, T1.vwPupilSubscription_ActivityRateDsc,")
            stringBuilder.Append(" T1.vwPupilSubscription_ActivityRate, T1.vwPupilSubscription_BillingPeriodDsc, T")
            stringBuilder.Append("1.vwPupilSubscription_BillingPeriodFromDate, T1.vwPupilSubscription_BillingPerio")
            stringBuilder.Append("dToDate, T1.vwPupilSubscription_BillingPeriodNo, T1.vwPupilSubscription_BillingP")
            stringBuilder.Append("eriodYear, T1.vwPupilSubscription_PayerRemission, T1.vwPupilSubscription_Remissi")
            stringBuilder.Append("on, T1.vwPupilSubscription_Debtor, T1.vwPupilSubscription_DebtorName, T1.vwPupil")
            stringBuilder.Append("Subscription_DebtorAddressLine1, T1.vwPupilSubscription_DebtorAddressLine2, T1.v")
            stringBuilder.Append("wPupilSubscription_DebtorTown, T1.vwPupilSubscription_DebtorCounty, T1.vwPupilSu")
            stringBuilder.Append("bscription_DebtorPostCode, T1.vwPupilSubscription_DebtorLandLine1, T1.vwPupilSub")
            stringBuilder.Append("scription_DebtorMobile1, T1.vwPupilSubscription_DebtorEmail, T1.vwPupilSubscript")
            stringBuilder.Append("ion_InvoiceTransID, T1.vwPupilSubscription_InvoiceTransNo, T1.vwPupilSubscriptio")
            ' Every inner alias in this view uses the prefix vwPupilSubscription_. That prefix
            ' only has to agree between this SELECT list and the T1 references above. It is
            ' independent of the vwPupilSubscriptions_ aliases in GetView566, because each view's
            ' subquery is self-contained.
            stringBuilder.Append("n_Sponsor)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.SubscriptionId AS vwPupil")
            ' The line break after the Name column is split across calls: this fragment ends with
            ' vbCr and the next begins with vbLf, together forming the same CRLF used elsewhere.
            ' Moving or deleting only one half would leave a lone carriage return or line feed in
            ' the query text.
            stringBuilder.Append("Subscription_SubscriptionId, " & vbCrLf & "            T.Name AS vwPupilSubscription_Name, " & vbCr)
            stringBuilder.Append(vbLf & "            T.CentreAttendance AS vwPupilSubscription_CentreAttendance, " & vbCrLf & "     ")
            stringBuilder.Append("       T.GroupMembership AS vwPupilSubscription_GroupMembership, " & vbCrLf & "            T")
            stringBuilder.Append(".BillingType AS vwPupilSubscription_BillingType, " & vbCrLf & "            T.BillingTypeDsc ")
            stringBuilder.Append("AS vwPupilSubscription_BillingTypeDsc, " & vbCrLf & "            T.SubscriptionLedgerCode AS")
            stringBuilder.Append(" vwPupilSubscription_SubscriptionLedgerCode, " & vbCrLf & "            T.SubscriptionLedgerC")
            stringBuilder.Append("odeDsc AS vwPupilSubscription_SubscriptionLedgerCodeDsc, " & vbCrLf & "            T.Subscri")
            ' The CRLF after the SubscriptionLedgerCodeShortDsc item is split the same way, with
            ' vbCr here and vbLf at the start of the next fragment. Both halves must travel
            ' together.
            stringBuilder.Append("ptionLedgerCodeShortDsc AS vwPupilSubscription_SubscriptionLedgerCodeShortDsc, " & vbCr)
            stringBuilder.Append(vbLf & "            T.Department AS vwPupilSubscription_Department, " & vbCrLf & "            T.Dep")
            stringBuilder.Append("artmentDsc AS vwPupilSubscription_DepartmentDsc, " & vbCrLf & "            T.DefaultActivity")
            stringBuilder.Append("Rate AS vwPupilSubscription_DefaultActivityRate, " & vbCrLf & "            T.DefaultActivity")
            stringBuilder.Append("RateDsc AS vwPupilSubscription_DefaultActivityRateDsc, " & vbCrLf & "            T.Subscript")
            stringBuilder.Append("ionMemberId AS vwPupilSubscription_SubscriptionMemberId, " & vbCrLf & "            T.PupilID")
            stringBuilder.Append(" AS vwPupilSubscription_PupilID, " & vbCrLf & "            T.StartDate AS vwPupilSubscriptio")
            stringBuilder.Append("n_StartDate, " & vbCrLf & "            T.FinishDate AS vwPupilSubscription_FinishDate, " & vbCrLf & "   ")
            stringBuilder.Append("         T.LeaveReason AS vwPupilSubscription_LeaveReason, " & vbCrLf & "            T.Leave")
            stringBuilder.Append("ReasonDsc AS vwPupilSubscription_LeaveReasonDsc, " & vbCrLf & "            T.PaidByDirectDeb")
            stringBuilder.Append("it AS vwPupilSubscription_PaidByDirectDebit, " & vbCrLf & "            T.SubscriptionMemberN")
            stringBuilder.Append("otes AS vwPupilSubscription_SubscriptionMemberNotes, " & vbCrLf & "            T.Subscriptio")
            stringBuilder.Append("nMemberBillingPeriod AS vwPupilSubscription_SubscriptionMemberBillingPeriod, " & vbCrLf & " ")
            stringBuilder.Append("           T.ActivityRateDsc AS vwPupilSubscription_ActivityRateDsc, " & vbCrLf & "         ")
            stringBuilder.Append("   T.ActivityRate AS vwPupilSubscription_ActivityRate, " & vbCrLf & "            T.BillingPe")
            stringBuilder.Append("riodDsc AS vwPupilSubscription_BillingPeriodDsc, " & vbCrLf & "            T.BillingPeriodFr")
            stringBuilder.Append("omDate AS vwPupilSubscription_BillingPeriodFromDate, " & vbCrLf & "            T.BillingPeri")
            stringBuilder.Append("odToDate AS vwPupilSubscription_BillingPeriodToDate, " & vbCrLf & "            T.BillingPeri")
            stringBuilder.Append("odNo AS vwPupilSubscription_BillingPeriodNo, " & vbCrLf & "            T.BillingPeriodYear A")
            stringBuilder.Append("S vwPupilSubscription_BillingPeriodYear, " & vbCrLf & "            T.PayerRemission AS vwPup")
            stringBuilder.Append("ilSubscription_PayerRemission, " & vbCrLf & "            T.Remission AS vwPupilSubscription_")
            stringBuilder.Append("Remission, " & vbCrLf & "            T.Debtor AS vwPupilSubscription_Debtor, " & vbCrLf & "            T")
            stringBuilder.Append(".DebtorName AS vwPupilSubscription_DebtorName, " & vbCrLf & "            T.DebtorAddressLine")
            stringBuilder.Append("1 AS vwPupilSubscription_DebtorAddressLine1, " & vbCrLf & "            T.DebtorAddressLine2 ")
            stringBuilder.Append("AS vwPupilSubscription_DebtorAddressLine2, " & vbCrLf & "            T.DebtorTown AS vwPupil")
            stringBuilder.Append("Subscription_DebtorTown, " & vbCrLf & "            T.DebtorCounty AS vwPupilSubscription_Deb")
            stringBuilder.Append("torCounty, " & vbCrLf & "            T.DebtorPostCode AS vwPupilSubscription_DebtorPostCode,")
            stringBuilder.Append(" " & vbCrLf & "            T.DebtorLandLine1 AS vwPupilSubscription_DebtorLandLine1, " & vbCrLf & "     ")
            stringBuilder.Append("       T.DebtorMobile1 AS vwPupilSubscription_DebtorMobile1, " & vbCrLf & "            T.Deb")
            stringBuilder.Append("torEmail AS vwPupilSubscription_DebtorEmail, " & vbCrLf & "            T.InvoiceTransID AS v")
            stringBuilder.Append("wPupilSubscription_InvoiceTransID, " & vbCrLf & "            T.InvoiceTransNo AS vwPupilSubs")
            stringBuilder.Append("cription_InvoiceTransNo, " & vbCrLf & "            T.Sponsor AS vwPupilSubscription_Sponsor,")
            ' This is the query direction: the conceptual set is read from the store-side set
            ' ModelsStoreContainer.vwPupilSubscriptions, whose own definition in terms of
            ' Entities.vwPupilSubscriptions is the string GetView566 returns.
            stringBuilder.Append(" " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.vwPupilSubscrip")
            stringBuilder.Append("tions AS T" & vbCrLf & "    ) AS T1")
            ' The key Entities.vwPupilSubscriptions is exactly the name that GetView566 reads in
            ' its FROM clause. The pair therefore refers to each other's extents by the same two
            ' strings, and renaming a set means updating the key here and the FROM there together.
            Return New KeyValuePair(Of String, String)("Entities.vwPupilSubscriptions", stringBuilder.ToString())
        End Function

        ' View for the entity set ModelsStoreContainer.vwPupilWaitingList
        Private Function GetView568() As KeyValuePair(Of String, String)
            ' This is a starting capacity only. It is smaller than the subscription views' values
            ' because this view carries 33 columns rather than 44, so less text is appended.
            ' Exceeding it merely triggers StringBuilder's own growth.
            Dim stringBuilder As New System.Text.StringBuilder(3565)
            ' This builds rows of the store type Models.Store.vwPupilWaitingList. Unlike the
            ' subscription pair, the store set name here is singular
            ' (ModelsStoreContainer.vwPupilWaitingList), while the conceptual set it is derived
            ' from, Entities.vwPupilWaitingLists, is plural.
            stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilWaitingList" & vbCrLf & "        [Models.Store.vwP")
            ' The 33 positional arguments, RecordCount first and BillingType last, must follow the
            ' declared property order of Models.Store.vwPupilWaitingList. PupilID and
            ' PupilWaitingID sit in the middle of the list, so a reordering there misplaces
            ' identifiers rather than just descriptions.
            stringBuilder.Append("upilWaitingList](T1.vwPupilWaitingList_RecordCount, T1.vwPupilWaitingList_Activi")
            stringBuilder.Append("tyDsc, T1.vwPupilWaitingList_DebtorTitle, T1.vwPupilWaitingList_DebtorFirstName,")
            stringBuilder.Append(" T1.vwPupilWaitingList_DebtorLastName, T1.vwPupilWaitingList_VenueName, T1.vwPup")
            stringBuilder.Append("ilWaitingList_SubjectDsc, T1.vwPupilWaitingList_RemissionDsc, T1.vwPupilWaitingL")
            stringBuilder.Append("ist_ActivityRateDsc, T1.vwPupilWaitingList_SubsidyDsc, T1.vwPupilWaitingList_Bil")
            stringBuilder.Append("lingTypeDsc, T1.vwPupilWaitingList_ResourceGroupDsc, T1.vwPupilWaitingList_Pupil")
            stringBuilder.Append("ID, T1.vwPupilWaitingList_PupilWaitingID, T1.vwPupilWaitingList_ResourceSource, ")
            stringBuilder.Append("T1.vwPupilWaitingList_ApplicationDate, T1.vwPupilWaitingList_StartDate, T1.vwPup")
            stringBuilder.Append("ilWaitingList_Notes, T1.vwPupilWaitingList_PaymentType, T1.vwPupilWaitingList_Ch")
            stringBuilder.Append("equeNo, T1.vwPupilWaitingList_PaymentNotes, T1.vwPupilWaitingList_PaidWithApplic")
            stringBuilder.Append("ation, T1.vwPupilWaitingList_TeacherLetterSentDate, T1.vwPupilWaitingList_Admiss")
            stringBuilder.Append("ionStatus, T1.vwPupilWaitingList_TeacherID, T1.vwPupilWaitingList_Debtor, T1.vwP")
            stringBuilder.Append("upilWaitingList_VenueContactID, T1.vwPupilWaitingList_PayslipTransID, T1.vwPupil")
            stringBuilder.Append("WaitingList_AssessmentCode, T1.vwPupilWaitingList_AssessmentValue, T1.vwPupilWai")
            stringBuilder.Append("tingList_NQEQUIV, T1.vwPupilWaitingList_PupilTuitionID, T1.vwPupilWaitingList_Bi")
            ' The subquery projects each column of T under the alias vwPupilWaitingList_X, with no
            ' filter or calculation. Each row in the source set therefore maps to exactly one row
            ' of the store set, and an empty source set gives an empty view.
            stringBuilder.Append("llingType)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.RecordCount AS vwPupilWai")
            stringBuilder.Append("tingList_RecordCount, " & vbCrLf & "            T.ActivityDsc AS vwPupilWaitingList_Activity")
            stringBuilder.Append("Dsc, " & vbCrLf & "            T.DebtorTitle AS vwPupilWaitingList_DebtorTitle, " & vbCrLf & "          ")
            stringBuilder.Append("  T.DebtorFirstName AS vwPupilWaitingList_DebtorFirstName, " & vbCrLf & "            T.Debto")
            stringBuilder.Append("rLastName AS vwPupilWaitingList_DebtorLastName, " & vbCrLf & "            T.VenueName AS vwP")
            stringBuilder.Append("upilWaitingList_VenueName, " & vbCrLf & "            T.SubjectDsc AS vwPupilWaitingList_Subj")
            stringBuilder.Append("ectDsc, " & vbCrLf & "            T.RemissionDsc AS vwPupilWaitingList_RemissionDsc, " & vbCrLf & "     ")
            stringBuilder.Append("       T.ActivityRateDsc AS vwPupilWaitingList_ActivityRateDsc, " & vbCrLf & "            T.")
            stringBuilder.Append("SubsidyDsc AS vwPupilWaitingList_SubsidyDsc, " & vbCrLf & "            T.BillingTypeDsc AS v")
            stringBuilder.Append("wPupilWaitingList_BillingTypeDsc, " & vbCrLf & "            T.ResourceGroupDsc AS vwPupilWai")
            stringBuilder.Append("tingList_ResourceGroupDsc, " & vbCrLf & "            T.PupilID AS vwPupilWaitingList_PupilID")
            stringBuilder.Append(", " & vbCrLf & "            T.PupilWaitingID AS vwPupilWaitingList_PupilWaitingID, " & vbCrLf & "       ")
            stringBuilder.Append("     T.ResourceSource AS vwPupilWaitingList_ResourceSource, " & vbCrLf & "            T.Appl")
            stringBuilder.Append("icationDate AS vwPupilWaitingList_ApplicationDate, " & vbCrLf & "            T.StartDate AS ")
            stringBuilder.Append("vwPupilWaitingList_StartDate, " & vbCrLf & "            T.Notes AS vwPupilWaitingList_Notes,")
            stringBuilder.Append(" " & vbCrLf & "            T.PaymentType AS vwPupilWaitingList_PaymentType, " & vbCrLf & "            T.")
            stringBuilder.Append("ChequeNo AS vwPupilWaitingList_ChequeNo, " & vbCrLf & "            T.PaymentNotes AS vwPupil")
            stringBuilder.Append("WaitingList_PaymentNotes, " & vbCrLf & "            T.PaidWithApplication AS vwPupilWaitingL")
            stringBuilder.Append("ist_PaidWithApplication, " & vbCrLf & "            T.TeacherLetterSentDate AS vwPupilWaiting")
            stringBuilder.Append("List_TeacherLetterSentDate, " & vbCrLf & "            T.AdmissionStatus AS vwPupilWaitingLis")
            ' This fragment ends with vbCrLf, and the next fragment supplies the indentation
            ' before T.Debtor. Splitting a line this way is harmless to Entity SQL, but removing
            ' either piece alone would join the TeacherID and Debtor items onto one line.
            stringBuilder.Append("t_AdmissionStatus, " & vbCrLf & "            T.TeacherID AS vwPupilWaitingList_TeacherID, " & vbCrLf)
            stringBuilder.Append("            T.Debtor AS vwPupilWaitingList_Debtor, " & vbCrLf & "            T.VenueContactI")
            stringBuilder.Append("D AS vwPupilWaitingList_VenueContactID, " & vbCrLf & "            T.PayslipTransID AS vwPupi")
            stringBuilder.Append("lWaitingList_PayslipTransID, " & vbCrLf & "            T.AssessmentCode AS vwPupilWaitingLis")
            stringBuilder.Append("t_AssessmentCode, " & vbCrLf & "            T.AssessmentValue AS vwPupilWaitingList_Assessme")
            stringBuilder.Append("ntValue, " & vbCrLf & "            T.NQEQUIV AS vwPupilWaitingList_NQEQUIV, " & vbCrLf & "            T.")
            stringBuilder.Append("PupilTuitionID AS vwPupilWaitingList_PupilTuitionID, " & vbCrLf & "            T.BillingType")
            ' The BillingType item is the last in the select list. It must keep its trailing comma
            ' because further select items still follow before the FROM, and removing the comma
            ' would make the subquery fail to parse.
            stringBuilder.Append(" AS vwPupilWaitingList_BillingType, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM E")
            ' The FROM target is the plural conceptual set Entities.vwPupilWaitingLists, the name
            ' GetView569 returns as its key. Writing the singular store name here instead would
            ' make the store-side view read from itself.
            stringBuilder.Append("ntities.vwPupilWaitingLists AS T" & vbCrLf & "    ) AS T1")
            ' The key uses the singular store set name. It must match the FROM target in
            ' GetView569 exactly, since that method defines the conceptual set by reading this
            ' extent.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilWaitingList", stringBuilder.ToString())
        End Function

        ' View for the entity set Entities.vwPupilWaitingLists
        Private Function GetView569() As KeyValuePair(Of String, String)
            ' This capacity is again only an initial size. It is close to GetView568's value
            ' because the two views share the same 33 columns and the same alias prefix, differing
            ' mainly in the type name and FROM target.
            Dim stringBuilder As New System.Text.StringBuilder(3571)
            ' This constructs the conceptual type Models.vwPupilWaitingList for the set
            ' Entities.vwPupilWaitingLists. In this pair, both views use the alias prefix
            ' vwPupilWaitingList_, unlike the subscription pair, where the prefixes differ by a
            ' trailing s.
            stringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilWaitingLists" & vbCrLf & "        [Models.vwPupilW")
            ' The argument order is the same as in GetView568's constructor, from RecordCount
            ' through BillingType, and is matched by position to the conceptual type's properties.
            ' Any column change must be made at the same position in both views.
            stringBuilder.Append("aitingList](T1.vwPupilWaitingList_RecordCount, T1.vwPupilWaitingList_ActivityDsc")
            stringBuilder.Append(", T1.vwPupilWaitingList_DebtorTitle, T1.vwPupilWaitingList_DebtorFirstName, T1.v")
            stringBuilder.Append("wPupilWaitingList_DebtorLastName, T1.vwPupilWaitingList_VenueName, T1.vwPupilWai")
            stringBuilder.Append("tingList_SubjectDsc, T1.vwPupilWaitingList_RemissionDsc, T1.vwPupilWaitingList_A")
            stringBuilder.Append("ctivityRateDsc, T1.vwPupilWaitingList_SubsidyDsc, T1.vwPupilWaitingList_BillingT")
            stringBuilder.Append("ypeDsc, T1.vwPupilWaitingList_ResourceGroupDsc, T1.vwPupilWaitingList_PupilID, T")
            stringBuilder.Append("1.vwPupilWaitingList_PupilWaitingID, T1.vwPupilWaitingList_ResourceSource, T1.vw")
            stringBuilder.Append("PupilWaitingList_ApplicationDate, T1.vwPupilWaitingList_StartDate, T1.vwPupilWai")
            stringBuilder.Append("tingList_Notes, T1.vwPupilWaitingList_PaymentType, T1.vwPupilWaitingList_ChequeN")
            stringBuilder.Append("o, T1.vwPupilWaitingList_PaymentNotes, T1.vwPupilWaitingList_PaidWithApplication")
            stringBuilder.Append(", T1.vwPupilWaitingList_TeacherLetterSentDate, T1.vwPupilWaitingList_AdmissionSt")
            stringBuilder.Append("atus, T1.vwPupilWaitingList_TeacherID, T1.vwPupilWaitingList_Debtor, T1.vwPupilW")
            stringBuilder.Append("aitingList_VenueContactID, T1.vwPupilWaitingList_PayslipTransID, T1.vwPupilWaiti")
            stringBuilder.Append("ngList_AssessmentCode, T1.vwPupilWaitingList_AssessmentValue, T1.vwPupilWaitingL")
            stringBuilder.Append("ist_NQEQUIV, T1.vwPupilWaitingList_PupilTuitionID, T1.vwPupilWaitingList_Billing")
            ' The inner SELECT lists the same 33 columns in the same order as the store view's
            ' subquery. Keeping the two lists aligned makes it easy to check that each alias
            ' referenced through T1 above is defined here.
            stringBuilder.Append("Type)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.RecordCount AS vwPupilWaitingL")
            stringBuilder.Append("ist_RecordCount, " & vbCrLf & "            T.ActivityDsc AS vwPupilWaitingList_ActivityDsc, ")
            stringBuilder.Append(vbCrLf & "            T.DebtorTitle AS vwPupilWaitingList_DebtorTitle, " & vbCrLf & "            T.D")
            stringBuilder.Append("ebtorFirstName AS vwPupilWaitingList_DebtorFirstName, " & vbCrLf & "            T.DebtorLast")
            stringBuilder.Append("Name AS vwPupilWaitingList_DebtorLastName, " & vbCrLf & "            T.VenueName AS vwPupilW")
            stringBuilder.Append("aitingList_VenueName, " & vbCrLf & "            T.SubjectDsc AS vwPupilWaitingList_SubjectDs")
            stringBuilder.Append("c, " & vbCrLf & "            T.RemissionDsc AS vwPupilWaitingList_RemissionDsc, " & vbCrLf & "          ")
            stringBuilder.Append("  T.ActivityRateDsc AS vwPupilWaitingList_ActivityRateDsc, " & vbCrLf & "            T.Subsi")
            stringBuilder.Append("dyDsc AS vwPupilWaitingList_SubsidyDsc, " & vbCrLf & "            T.BillingTypeDsc AS vwPupi")
            stringBuilder.Append("lWaitingList_BillingTypeDsc, " & vbCrLf & "            T.ResourceGroupDsc AS vwPupilWaitingL")
            stringBuilder.Append("ist_ResourceGroupDsc, " & vbCrLf & "            T.PupilID AS vwPupilWaitingList_PupilID, " & vbCrLf & " ")
            stringBuilder.Append("           T.PupilWaitingID AS vwPupilWaitingList_PupilWaitingID, " & vbCrLf & "            ")
            stringBuilder.Append("T.ResourceSource AS vwPupilWaitingList_ResourceSource, " & vbCrLf & "            T.Applicati")
            stringBuilder.Append("onDate AS vwPupilWaitingList_ApplicationDate, " & vbCrLf & "            T.StartDate AS vwPup")
            stringBuilder.Append("ilWaitingList_StartDate, " & vbCrLf & "            T.Notes AS vwPupilWaitingList_Notes, " & vbCrLf & "  ")
            stringBuilder.Append("          T.PaymentType AS vwPupilWaitingList_PaymentType, " & vbCrLf & "            T.Chequ")
            stringBuilder.Append("eNo AS vwPupilWaitingList_ChequeNo, " & vbCrLf & "            T.PaymentNotes AS vwPupilWaiti")
            stringBuilder.Append("ngList_PaymentNotes, " & vbCrLf & "            T.PaidWithApplication AS vwPupilWaitingList_P")
            stringBuilder.Append("aidWithApplication, " & vbCrLf & "            T.TeacherLetterSentDate AS vwPupilWaitingList_")
            stringBuilder.Append("TeacherLetterSentDate, " & vbCrLf & "            T.AdmissionStatus AS vwPupilWaitingList_Adm")
            stringBuilder.Append("issionStatus, " & vbCrLf & "            T.TeacherID AS vwPupilWaitingList_TeacherID, " & vbCrLf & "     ")
            stringBuilder.Append("       T.Debtor AS vwPupilWaitingList_Debtor, " & vbCrLf & "            T.VenueContactID AS ")
            stringBuilder.Append("vwPupilWaitingList_VenueContactID, " & vbCrLf & "            T.PayslipTransID AS vwPupilWait")
            stringBuilder.Append("ingList_PayslipTransID, " & vbCrLf & "            T.AssessmentCode AS vwPupilWaitingList_Ass")
            stringBuilder.Append("essmentCode, " & vbCrLf & "            T.AssessmentValue AS vwPupilWaitingList_AssessmentVal")
            stringBuilder.Append("ue, " & vbCrLf & "            T.NQEQUIV AS vwPupilWaitingList_NQEQUIV, " & vbCrLf & "            T.Pupil")
            stringBuilder.Append("TuitionID AS vwPupilWaitingList_PupilTuitionID, " & vbCrLf & "            T.BillingType AS v")
            ' This is the query direction for the waiting list: the conceptual set is defined by
            ' reading the store-side extent rather than the other way round, which is the mirror
            ' of GetView568.
            stringBuilder.Append("wPupilWaitingList_BillingType, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Models")
            ' The source extent is the singular ModelsStoreContainer.vwPupilWaitingList, exactly
            ' the key GetView568 returns. The plural form would name the conceptual set and would
            ' not resolve here.
            stringBuilder.Append("StoreContainer.vwPupilWaitingList AS T" & vbCrLf & "    ) AS T1")
            ' The key is the plural conceptual set name Entities.vwPupilWaitingLists, which
            ' GetView568 uses as its FROM target. The two keys in this pair differ only by
            ' container and a trailing s, so editing either name requires checking both methods.
            Return New KeyValuePair(Of String, String)("Entities.vwPupilWaitingLists", stringBuilder.ToString())
        End Function

    End Class

End Namespace
