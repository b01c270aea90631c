' Builds the Entity SQL mapping views that link two data sets, vwPupilGroupMemberships and
' vwPupilEvents, between the conceptual container Entities and the store container
' ModelsStoreContainer. The class derives from the Entity Framework's EntityViewContainer, which
' is how these views reach the mapping layer. The four private functions come in pairs, one pair
' per data set. One function of each pair builds the store extent from the conceptual set, and the
' other builds the conceptual set from the store extent. Each function presizes a StringBuilder,
' appends fixed text fragments in order, and returns the extent name as the key with the finished
' query as the value. Every view is a column-for-column copy with no filter, join or computed
' value, and no function keeps state, so they can be called in any order and any number of times.
Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Returns the view for the store extent ModelsStoreContainer.vwPupilGroupMemberships,
        ''' written as a query over the conceptual set Entities.vwPupilGroupMemberships. Each
        ''' conceptual row passes through an inner projection that renames every column with a
        ''' prefix. That row is then handed to a constructor for the store type
        ''' Models.Store.vwPupilGroupMemberships. GetView587 maps the same 38 columns in the
        ''' opposite direction, so adding, removing or renaming a column here needs the matching
        ''' change there, or the two views will no longer describe the same data.
        ''' </summary>
        Private Function GetView586() As KeyValuePair(Of String, String)
            ' The capacity of 4524 only presizes the buffer so appending does not keep
            ' reallocating. StringBuilder grows by itself when the text gets longer, so this
            ' number never limits or truncates the view and need not equal the final length after
            ' edits.
            Dim viewText As System.Text.StringBuilder = New System.Text.StringBuilder(4524)
            ' The leading CR LF and spaces only lay out the text, because Entity SQL ignores
            ' whitespace between tokens. The -- begins an Entity SQL comment that runs to the end
            ' of its line, so the CR LF appended right after it is required. Without it, the
            ' bracketed type constructor that follows would become part of the comment and the
            ' query would fail to parse.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilGroupMemberships"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.Stor")
            ' Fragments are cut at fixed widths, not at token boundaries, so a name can straddle
            ' two Append calls. Here [Models.Stor from the previous fragment and e.vwPupil... from
            ' this one join to form [Models.Store.vwPupilGroupMemberships]. Only the joined text
            ' matters, so an edit to a split name must change both halves together.
            viewText.Append("e.vwPupilGroupMemberships](T1.vwPupilGroupMemberships_PupilId, T1.vwPupilGroupMe")
            viewText.Append("mberships_GroupName, T1.vwPupilGroupMemberships_StartDate, T1.vwPupilGroupMember")
            viewText.Append("ships_FinishDate, T1.vwPupilGroupMemberships_LeaveReasonDsc, T1.vwPupilGroupMemb")
            ' Type constructor arguments in Entity SQL are matched by position, not by name. This
            ' list, from T1.vwPupilGroupMemberships_PupilId first to
            ' T1.vwPupilGroupMemberships_AreaDsc last, must therefore follow the declared property
            ' order of the store type. Swapping two entries would put values into the wrong
            ' properties or fail type checking when the types differ.
            viewText.Append("erships_Part, T1.vwPupilGroupMemberships_SubjectDsc, T1.vwPupilGroupMemberships_")
            viewText.Append("RemissionDsc, T1.vwPupilGroupMemberships_PayerRemission, T1.vwPupilGroupMembersh")
            viewText.Append("ips_ActivityRateDsc, T1.vwPupilGroupMemberships_BillingFromDate, T1.vwPupilGroup")
            viewText.Append("Memberships_BillingToDate, T1.vwPupilGroupMemberships_GroupId, T1.vwPupilGroupMe")
            viewText.Append("mberships_BillingPeriodDsc, T1.vwPupilGroupMemberships_PeriodNo, T1.vwPupilGroup")
            viewText.Append("Memberships_PeriodYear, T1.vwPupilGroupMemberships_GroupMemberBillingPeriod, T1.")
            viewText.Append("vwPupilGroupMemberships_GroupMemberID, T1.vwPupilGroupMemberships_CoachRoute, T1")
            viewText.Append(".vwPupilGroupMemberships_CoachRouteDsc, T1.vwPupilGroupMemberships_CoachRouteSto")
            viewText.Append("p, T1.vwPupilGroupMemberships_CoachRouteStopDsc, T1.vwPupilGroupMemberships_Coac")
            viewText.Append("hRouteStopNo, T1.vwPupilGroupMemberships_CoachRouteDepartTime, T1.vwPupilGroupMe")
            viewText.Append("mberships_CoachRouteReturnTime, T1.vwPupilGroupMemberships_Debtor, T1.vwPupilGro")
            viewText.Append("upMemberships_DebtorName, T1.vwPupilGroupMemberships_DebtorAddressLine1, T1.vwPu")
            viewText.Append("pilGroupMemberships_DebtorAddressLine2, T1.vwPupilGroupMemberships_DebtorTown, T")
            viewText.Append("1.vwPupilGroupMemberships_DebtorCounty, T1.vwPupilGroupMemberships_DebtorPostCod")
            viewText.Append("e, T1.vwPupilGroupMemberships_DebtorLandLine1, T1.vwPupilGroupMemberships_Debtor")
            viewText.Append("Mobile1, T1.vwPupilGroupMemberships_DebtorEmail, T1.vwPupilGroupMemberships_Invo")
            viewText.Append("iceTransID, T1.vwPupilGroupMemberships_InvoiceTransNo, T1.vwPupilGroupMembership")
            ' The closing parenthesis ends the constructor's argument list, and FROM ( opens the
            ' subquery that feeds it. The outer query reads that subquery under the alias T1,
            ' which is why every argument above is written as T1 followed by an alias.
            viewText.Append("s_AreaDsc)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PupilId AS vwPupilGroupMe")
            ' Each inner select item renames one source column with the set's prefix. For example,
            ' T.PupilId becomes vwPupilGroupMemberships_PupilId, which the outer constructor reads
            ' as T1.vwPupilGroupMemberships_PupilId, its first argument. The inner alias and the
            ' outer reference must be spelled the same, or the name will not resolve.
            viewText.Append("mberships_PupilId, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupName AS vwPupilGroupMemberships_GroupNam")
            ' GroupNam at the end of the previous fragment and e, at the start of this one form
            ' the alias vwPupilGroupMemberships_GroupName and its separating comma.
            viewText.Append("e, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartDate AS vwPupilGroupMemberships_StartDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"           ")
            viewText.Append(" T.FinishDate AS vwPupilGroupMemberships_FinishDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LeaveReason")
            viewText.Append("Dsc AS vwPupilGroupMemberships_LeaveReasonDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Part AS vwPupilGr")
            viewText.Append("oupMemberships_Part, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SubjectDsc AS vwPupilGroupMemberships_Subje")
            viewText.Append("ctDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.RemissionDsc AS vwPupilGroupMemberships_RemissionDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            ' The twelve-space indent before T.PayerRemission is split, with one space ending the
            ' previous fragment and eleven starting this one. Those spaces are layout only, but
            ' the comma before the CR LF is what separates the select items.
            viewText.Append("           T.PayerRemission AS vwPupilGroupMemberships_PayerRemission, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"       ")
            viewText.Append("     T.ActivityRateDsc AS vwPupilGroupMemberships_ActivityRateDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"           ")
            viewText.Append(" T.BillingFromDate AS vwPupilGroupMemberships_BillingFromDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.B")
            viewText.Append("illingToDate AS vwPupilGroupMemberships_BillingToDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupId A")
            viewText.Append("S vwPupilGroupMemberships_GroupId, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.BillingPeriodDsc AS vwPupilGr")
            viewText.Append("oupMemberships_BillingPeriodDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PeriodNo AS vwPupilGroupMembers")
            viewText.Append("hips_PeriodNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PeriodYear AS vwPupilGroupMemberships_PeriodYear,")
            ' The line break for T.GroupMemberBillingPeriod follows a lone space left after the
            ' previous item's comma. Each item is a plain column reference with an alias, so the
            ' stored value passes through unchanged.
            viewText.Append(" "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupMemberBillingPeriod AS vwPupilGroupMemberships_GroupMember")
            viewText.Append("BillingPeriod, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupMemberID AS vwPupilGroupMemberships_GroupMem")
            viewText.Append("berID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CoachRoute AS vwPupilGroupMemberships_CoachRoute, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"     ")
            viewText.Append("       T.CoachRouteDsc AS vwPupilGroupMemberships_CoachRouteDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T")
            viewText.Append(".CoachRouteStop AS vwPupilGroupMemberships_CoachRouteStop, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Coach")
            viewText.Append("RouteStopDsc AS vwPupilGroupMemberships_CoachRouteStopDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Coach")
            viewText.Append("RouteStopNo AS vwPupilGroupMemberships_CoachRouteStopNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CoachRo")
            viewText.Append("uteDepartTime AS vwPupilGroupMemberships_CoachRouteDepartTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.C")
            viewText.Append("oachRouteReturnTime AS vwPupilGroupMemberships_CoachRouteReturnTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"         ")
            ' The debtor columns from T.Debtor through T.DebtorEmail are copied like the rest,
            ' with no concatenation or formatting. Each stays a separate aliased column matched to
            ' its own constructor argument.
            viewText.Append("   T.Debtor AS vwPupilGroupMemberships_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorName AS vwP")
            viewText.Append("upilGroupMemberships_DebtorName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorAddressLine1 AS vwPupilGr")
            viewText.Append("oupMemberships_DebtorAddressLine1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorAddressLine2 AS vwPupil")
            viewText.Append("GroupMemberships_DebtorAddressLine2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorTown AS vwPupilGroupM")
            viewText.Append("emberships_DebtorTown, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorCounty AS vwPupilGroupMemberships_D")
            viewText.Append("ebtorCounty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorPostCode AS vwPupilGroupMemberships_DebtorPos")
            viewText.Append("tCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorLandLine1 AS vwPupilGroupMemberships_DebtorLandLine")
            viewText.Append("1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorMobile1 AS vwPupilGroupMemberships_DebtorMobile1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"   ")
            viewText.Append("         T.DebtorEmail AS vwPupilGroupMemberships_DebtorEmail, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.I")
            viewText.Append("nvoiceTransID AS vwPupilGroupMemberships_InvoiceTransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Invoice")
            viewText.Append("TransNo AS vwPupilGroupMemberships_InvoiceTransNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AreaDsc AS vw")
            ' After AreaDsc, the inner projection adds a constant True column named _from0 for
            ' every row. The outer constructor picks its arguments by alias, so this trailing
            ' column does not shift any argument position.
            viewText.Append("PupilGroupMemberships_AreaDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entiti")
            ' The source is the conceptual set Entities.vwPupilGroupMemberships, under the alias
            ' T, which makes this a store-side view built from conceptual rows. There is no WHERE
            ' clause, so each conceptual row yields exactly one store row. The final parenthesis
            ' closes the subquery and names it T1.
            viewText.Append("es.vwPupilGroupMemberships AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' The key is the container-qualified name of the extent this text defines, and the
            ' value is the assembled query. The key and the constructed type must refer to the
            ' same store set.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilGroupMemberships", viewText.ToString)
        End Function

        ''' <summary>
        ''' Returns the view for the conceptual set Entities.vwPupilGroupMemberships, built from the
        ''' store extent ModelsStoreContainer.vwPupilGroupMemberships. It mirrors GetView586 with
        ''' source and target swapped. The constructed type is the conceptual
        ''' Models.vwPupilGroupMembership. Its aliases use the singular prefix
        ''' vwPupilGroupMembership_, and the outer and inner parts of this method must use that same
        ''' prefix consistently.
        ''' </summary>
        Private Function GetView587() As KeyValuePair(Of String, String)
            ' A capacity of 4453 is a sizing hint only, like the one in GetView586, and has no
            ' effect on the text produced.
            Dim viewText As System.Text.StringBuilder = New System.Text.StringBuilder(4453)
            ' The comment after -- names the set being built, while the bracketed
            ' Models.vwPupilGroupMembership is the entity type that is actually checked. Only the
            ' bracketed name has to match the conceptual model exactly.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilGroupMemberships"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.vwPu")
            ' Arguments are positional here too. T1.vwPupilGroupMembership_PupilId fills the first
            ' property of the conceptual type, and T1.vwPupilGroupMembership_AreaDsc fills the
            ' last, so this order must track that type's declared properties.
            viewText.Append("pilGroupMembership](T1.vwPupilGroupMembership_PupilId, T1.vwPupilGroupMembership")
            viewText.Append("_GroupName, T1.vwPupilGroupMembership_StartDate, T1.vwPupilGroupMembership_Finis")
            viewText.Append("hDate, T1.vwPupilGroupMembership_LeaveReasonDsc, T1.vwPupilGroupMembership_Part,")
            viewText.Append(" T1.vwPupilGroupMembership_SubjectDsc, T1.vwPupilGroupMembership_RemissionDsc, T")
            viewText.Append("1.vwPupilGroupMembership_PayerRemission, T1.vwPupilGroupMembership_ActivityRateD")
            viewText.Append("sc, T1.vwPupilGroupMembership_BillingFromDate, T1.vwPupilGroupMembership_Billing")
            viewText.Append("ToDate, T1.vwPupilGroupMembership_GroupId, T1.vwPupilGroupMembership_BillingPeri")
            viewText.Append("odDsc, T1.vwPupilGroupMembership_PeriodNo, T1.vwPupilGroupMembership_PeriodYear,")
            viewText.Append(" T1.vwPupilGroupMembership_GroupMemberBillingPeriod, T1.vwPupilGroupMembership_G")
            viewText.Append("roupMemberID, T1.vwPupilGroupMembership_CoachRoute, T1.vwPupilGroupMembership_Co")
            viewText.Append("achRouteDsc, T1.vwPupilGroupMembership_CoachRouteStop, T1.vwPupilGroupMembership")
            viewText.Append("_CoachRouteStopDsc, T1.vwPupilGroupMembership_CoachRouteStopNo, T1.vwPupilGroupM")
            viewText.Append("embership_CoachRouteDepartTime, T1.vwPupilGroupMembership_CoachRouteReturnTime, ")
            viewText.Append("T1.vwPupilGroupMembership_Debtor, T1.vwPupilGroupMembership_DebtorName, T1.vwPup")
            viewText.Append("ilGroupMembership_DebtorAddressLine1, T1.vwPupilGroupMembership_DebtorAddressLin")
            viewText.Append("e2, T1.vwPupilGroupMembership_DebtorTown, T1.vwPupilGroupMembership_DebtorCounty")
            viewText.Append(", T1.vwPupilGroupMembership_DebtorPostCode, T1.vwPupilGroupMembership_DebtorLand")
            viewText.Append("Line1, T1.vwPupilGroupMembership_DebtorMobile1, T1.vwPupilGroupMembership_Debtor")
            viewText.Append("Email, T1.vwPupilGroupMembership_InvoiceTransID, T1.vwPupilGroupMembership_Invoi")
            ' The subquery opens here, and the indent of its first item is split, with four spaces
            ' at the end of this fragment and eight at the start of the next.
            viewText.Append("ceTransNo, T1.vwPupilGroupMembership_AreaDsc)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            viewText.Append("        T.PupilId AS vwPupilGroupMembership_PupilId, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupName A")
            viewText.Append("S vwPupilGroupMembership_GroupName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartDate AS vwPupilGroupMem")
            viewText.Append("bership_StartDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FinishDate AS vwPupilGroupMembership_FinishDa")
            viewText.Append("te, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LeaveReasonDsc AS vwPupilGroupMembership_LeaveReasonDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            viewText.Append("           T.Part AS vwPupilGroupMembership_Part, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SubjectDsc AS ")
            viewText.Append("vwPupilGroupMembership_SubjectDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.RemissionDsc AS vwPupilGroupM")
            viewText.Append("embership_RemissionDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerRemission AS vwPupilGroupMembership")
            viewText.Append("_PayerRemission, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ActivityRateDsc AS vwPupilGroupMembership_Activ")
            viewText.Append("ityRateDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.BillingFromDate AS vwPupilGroupMembership_BillingFro")
            ' This fragment ends on a complete CR LF, so the next fragment begins with the indent
            ' for T.GroupId. Where the text is cut between Append calls does not change the query.
            viewText.Append("mDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.BillingToDate AS vwPupilGroupMembership_BillingToDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
            viewText.Append("            T.GroupId AS vwPupilGroupMembership_GroupId, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Billing")
            viewText.Append("PeriodDsc AS vwPupilGroupMembership_BillingPeriodDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PeriodNo A")
            viewText.Append("S vwPupilGroupMembership_PeriodNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PeriodYear AS vwPupilGroupMem")
            viewText.Append("bership_PeriodYear, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupMemberBillingPeriod AS vwPupilGroupMemb")
            viewText.Append("ership_GroupMemberBillingPeriod, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.GroupMemberID AS vwPupilGroupMe")
            viewText.Append("mbership_GroupMemberID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CoachRoute AS vwPupilGroupMembership_Coa")
            viewText.Append("chRoute, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CoachRouteDsc AS vwPupilGroupMembership_CoachRouteDsc, ")
            ' This Append starts with the line break that follows the comma ending the previous
            ' fragment, so T.CoachRouteStop still sits on its own layout line.
            viewText.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.CoachRouteStop AS vwPupilGroupMembership_CoachRouteStop, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"     ")
            viewText.Append("       T.CoachRouteStopDsc AS vwPupilGroupMembership_CoachRouteStopDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"      ")
            viewText.Append("      T.CoachRouteStopNo AS vwPupilGroupMembership_CoachRouteStopNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"         ")
            viewText.Append("   T.CoachRouteDepartTime AS vwPupilGroupMembership_CoachRouteDepartTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ")
            ' The CR ends this fragment, and its LF begins the next one. The two characters are
            ' adjacent in the final text, so an edit to either fragment must keep the pair
            ' together.
            viewText.Append("        T.CoachRouteReturnTime AS vwPupilGroupMembership_CoachRouteReturnTime, "&Global.Microsoft.VisualBasic.ChrW(13))
            viewText.Append(Global.Microsoft.VisualBasic.ChrW(10)&"            T.Debtor AS vwPupilGroupMembership_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorNa")
            viewText.Append("me AS vwPupilGroupMembership_DebtorName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorAddressLine1 AS v")
            viewText.Append("wPupilGroupMembership_DebtorAddressLine1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorAddressLine2 AS ")
            viewText.Append("vwPupilGroupMembership_DebtorAddressLine2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorTown AS vwPupil")
            viewText.Append("GroupMembership_DebtorTown, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorCounty AS vwPupilGroupMembersh")
            viewText.Append("ip_DebtorCounty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorPostCode AS vwPupilGroupMembership_Debtor")
            viewText.Append("PostCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorLandLine1 AS vwPupilGroupMembership_DebtorLandLi")
            viewText.Append("ne1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.DebtorMobile1 AS vwPupilGroupMembership_DebtorMobile1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"  ")
            viewText.Append("          T.DebtorEmail AS vwPupilGroupMembership_DebtorEmail, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.I")
            viewText.Append("nvoiceTransID AS vwPupilGroupMembership_InvoiceTransID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.InvoiceT")
            viewText.Append("ransNo AS vwPupilGroupMembership_InvoiceTransNo, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AreaDsc AS vwPu")
            ' As in GetView586, a constant True column named _from0 follows the data columns.
            ' Here, though, the source is the store extent, whose name is split into ModelsSto and
            ' reContainer across this fragment and the next.
            viewText.Append("pilGroupMembership_AreaDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM ModelsSto")
            ' Every row of the store extent is read with no filter and wrapped as T1, so the
            ' conceptual set has exactly one entity per store row.
            viewText.Append("reContainer.vwPupilGroupMemberships AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' The key is the conceptual set Entities.vwPupilGroupMemberships, so this text
            ' supplies conceptual rows from the store. GetView586 is keyed on the store extent for
            ' the same data.
            Return New KeyValuePair(Of String, String)("Entities.vwPupilGroupMemberships", viewText.ToString)
        End Function

        ''' <summary>
        ''' Returns the view for the store extent ModelsStoreContainer.vwPupilEvents, read from the
        ''' conceptual set Entities.vwPupilEvents and wrapped in the store type
        ''' Models.Store.vwPupilEvents. It follows the same pattern as GetView586 for a 34-column
        ''' set. GetView589 is its reverse, so the two column lists must stay aligned entry for
        ''' entry.
        ''' </summary>
        Private Function GetView588() As KeyValuePair(Of String, String)
            ' 3268 is only a presize hint. The shorter column list makes this text smaller than
            ' the membership views, but an exact value is not needed.
            Dim viewText As System.Text.StringBuilder = New System.Text.StringBuilder(3268)
            ' The CR LF appended right after the -- comment ends that comment. Without it, the
            ' bracketed store type name that follows would be read as comment text.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilEvents"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.Store.vwPupilE")
            ' Arguments run from T1.vwPupilEvents_EventID to T1.vwPupilEvents_Debtor and fill the
            ' properties of Models.Store.vwPupilEvents by position, so their order must follow
            ' that type's declared property order.
            viewText.Append("vents](T1.vwPupilEvents_EventID, T1.vwPupilEvents_EventTitle, T1.vwPupilEvents_E")
            viewText.Append("ventCode, T1.vwPupilEvents_AllowOnlineEnrolment, T1.vwPupilEvents_ShowOnline, T1")
            viewText.Append(".vwPupilEvents_EventMinimumNumber, T1.vwPupilEvents_EventMaximumNumber, T1.vwPup")
            viewText.Append("ilEvents_ContactName, T1.vwPupilEvents_Sessions, T1.vwPupilEvents_SellPrice, T1.")
            viewText.Append("vwPupilEvents_StartDate, T1.vwPupilEvents_StartTime, T1.vwPupilEvents_FinishTime")
            viewText.Append(", T1.vwPupilEvents_PupilID, T1.vwPupilEvents_PayerTitle, T1.vwPupilEvents_PayerF")
            viewText.Append("irstName, T1.vwPupilEvents_PayerLastName, T1.vwPupilEvents_PayerMobile1, T1.vwPu")
            viewText.Append("pilEvents_PayerEmail, T1.vwPupilEvents_PayerAddressLine1, T1.vwPupilEvents_Payer")
            viewText.Append("AddressLine2, T1.vwPupilEvents_PayerTown, T1.vwPupilEvents_PayerCounty, T1.vwPup")
            viewText.Append("ilEvents_PayerPostCode, T1.vwPupilEvents_LedgerCodeDsc, T1.vwPupilEvents_LedgerC")
            viewText.Append("odeShortDsc, T1.vwPupilEvents_EventTypeDsc, T1.vwPupilEvents_EventPeriodDsc, T1.")
            viewText.Append("vwPupilEvents_EventLevelDsc, T1.vwPupilEvents_EventSectionDsc, T1.vwPupilEvents_")
            viewText.Append("VenueID, T1.vwPupilEvents_Attended, T1.vwPupilEvents_EventDelegate, T1.vwPupilEv")
            ' The ) closes the argument list and the subquery begins. Its first item, T.EventID AS
            ' vwPupilEvents_EventID, has the alias split between this fragment and the next.
            viewText.Append("ents_Debtor)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventID AS vwPupilEvent")
            viewText.Append("s_EventID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventTitle AS vwPupilEvents_EventTitle, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"           ")
            viewText.Append(" T.EventCode AS vwPupilEvents_EventCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.AllowOnlineEnrolment AS")
            viewText.Append(" vwPupilEvents_AllowOnlineEnrolment, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ShowOnline AS vwPupilEvents")
            viewText.Append("_ShowOnline, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventMinimumNumber AS vwPupilEvents_EventMinimumNum")
            viewText.Append("ber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventMaximumNumber AS vwPupilEvents_EventMaximumNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            viewText.Append("           T.ContactName AS vwPupilEvents_ContactName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Sessions ")
            viewText.Append("AS vwPupilEvents_Sessions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SellPrice AS vwPupilEvents_SellPrice,")
            ' The space that opens this fragment follows the comma after vwPupilEvents_SellPrice.
            ' It and the CR LF after it are layout only.
            viewText.Append(" "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartDate AS vwPupilEvents_StartDate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartTime")
            viewText.Append(" AS vwPupilEvents_StartTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FinishTime AS vwPupilEvents_FinishT")
            viewText.Append("ime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PupilID AS vwPupilEvents_PupilID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerTitl")
            viewText.Append("e AS vwPupilEvents_PayerTitle, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerFirstName AS vwPupilEvents_P")
            viewText.Append("ayerFirstName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerLastName AS vwPupilEvents_PayerLastName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            viewText.Append("           T.PayerMobile1 AS vwPupilEvents_PayerMobile1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerEm")
            viewText.Append("ail AS vwPupilEvents_PayerEmail, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerAddressLine1 AS vwPupilEve")
            viewText.Append("nts_PayerAddressLine1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerAddressLine2 AS vwPupilEvents_PayerA")
            viewText.Append("ddressLine2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerTown AS vwPupilEvents_PayerTown, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"           ")
            viewText.Append(" T.PayerCounty AS vwPupilEvents_PayerCounty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerPostCode AS vw")
            viewText.Append("PupilEvents_PayerPostCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LedgerCodeDsc AS vwPupilEvents_Ledger")
            viewText.Append("CodeDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LedgerCodeShortDsc AS vwPupilEvents_LedgerCodeShortDsc,")
            viewText.Append(" "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventTypeDsc AS vwPupilEvents_EventTypeDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Eve")
            viewText.Append("ntPeriodDsc AS vwPupilEvents_EventPeriodDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventLevelDsc AS vw")
            viewText.Append("PupilEvents_EventLevelDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventSectionDsc AS vwPupilEvents_Even")
            viewText.Append("tSectionDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.VenueID AS vwPupilEvents_VenueID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.A")
            viewText.Append("ttended AS vwPupilEvents_Attended, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventDelegate AS vwPupilEvent")
            ' Debtor is the last data column and feeds the last constructor argument. The T ending
            ' this fragment joins with rue in the next to form the keyword True.
            viewText.Append("s_EventDelegate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Debtor AS vwPupilEvents_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T")
            ' The subquery reads every row of Entities.vwPupilEvents with no WHERE clause and
            ' exposes the result to the outer query as T1, so each conceptual row yields one store
            ' row.
            viewText.Append("rue AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM Entities.vwPupilEvents AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) AS T1")
            ' The key is the store extent name, which matches the Models.Store.vwPupilEvents type
            ' that this text constructs.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwPupilEvents", viewText.ToString)
        End Function

        ''' <summary>
        ''' Returns the view for the conceptual set Entities.vwPupilEvents, read from the store
        ''' extent ModelsStoreContainer.vwPupilEvents and wrapped in the conceptual type
        ''' Models.vwPupilEvent. It is the reverse of GetView588 and uses the singular alias prefix
        ''' vwPupilEvent_ throughout.
        ''' </summary>
        Private Function GetView589() As KeyValuePair(Of String, String)
            ' 3205 presizes the buffer only. The builder still grows if the column list is
            ' extended.
            Dim viewText As System.Text.StringBuilder = New System.Text.StringBuilder(3205)
            ' The bracketed type name and its opening parenthesis fit in this first fragment, so
            ' the argument list starts cleanly in the next Append.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing vwPupilEvents"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        [Models.vwPupilEvent](")
            ' As in GetView588, these arguments are positional. T1.vwPupilEvent_EventID fills the
            ' first property of Models.vwPupilEvent, and the order continues to
            ' T1.vwPupilEvent_Debtor.
            viewText.Append("T1.vwPupilEvent_EventID, T1.vwPupilEvent_EventTitle, T1.vwPupilEvent_EventCode, ")
            viewText.Append("T1.vwPupilEvent_AllowOnlineEnrolment, T1.vwPupilEvent_ShowOnline, T1.vwPupilEven")
            viewText.Append("t_EventMinimumNumber, T1.vwPupilEvent_EventMaximumNumber, T1.vwPupilEvent_Contac")
            viewText.Append("tName, T1.vwPupilEvent_Sessions, T1.vwPupilEvent_SellPrice, T1.vwPupilEvent_Star")
            viewText.Append("tDate, T1.vwPupilEvent_StartTime, T1.vwPupilEvent_FinishTime, T1.vwPupilEvent_Pu")
            viewText.Append("pilID, T1.vwPupilEvent_PayerTitle, T1.vwPupilEvent_PayerFirstName, T1.vwPupilEve")
            viewText.Append("nt_PayerLastName, T1.vwPupilEvent_PayerMobile1, T1.vwPupilEvent_PayerEmail, T1.v")
            viewText.Append("wPupilEvent_PayerAddressLine1, T1.vwPupilEvent_PayerAddressLine2, T1.vwPupilEven")
            viewText.Append("t_PayerTown, T1.vwPupilEvent_PayerCounty, T1.vwPupilEvent_PayerPostCode, T1.vwPu")
            viewText.Append("pilEvent_LedgerCodeDsc, T1.vwPupilEvent_LedgerCodeShortDsc, T1.vwPupilEvent_Even")
            viewText.Append("tTypeDsc, T1.vwPupilEvent_EventPeriodDsc, T1.vwPupilEvent_EventLevelDsc, T1.vwPu")
            viewText.Append("pilEvent_EventSectionDsc, T1.vwPupilEvent_VenueID, T1.vwPupilEvent_Attended, T1.")
            ' SELECT ends this fragment with a trailing space, and the next fragment opens with a
            ' CR LF. Whitespace between the keyword and its first item is layout only.
            viewText.Append("vwPupilEvent_EventDelegate, T1.vwPupilEvent_Debtor)"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    FROM ("&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        SELECT ")
            viewText.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventID AS vwPupilEvent_EventID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventTitle AS v")
            viewText.Append("wPupilEvent_EventTitle, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventCode AS vwPupilEvent_EventCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&" ")
            viewText.Append("           T.AllowOnlineEnrolment AS vwPupilEvent_AllowOnlineEnrolment, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"      ")
            viewText.Append("      T.ShowOnline AS vwPupilEvent_ShowOnline, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventMinimumNumbe")
            viewText.Append("r AS vwPupilEvent_EventMinimumNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventMaximumNumber AS vwPu")
            viewText.Append("pilEvent_EventMaximumNumber, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.ContactName AS vwPupilEvent_Contact")
            viewText.Append("Name, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Sessions AS vwPupilEvent_Sessions, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.SellPri")
            viewText.Append("ce AS vwPupilEvent_SellPrice, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartDate AS vwPupilEvent_StartDat")
            viewText.Append("e, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.StartTime AS vwPupilEvent_StartTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.FinishTi")
            ' This fragment ends with the comma after vwPupilEvent_PupilID. The line break before
            ' T.PayerTitle is appended at the start of the next fragment.
            viewText.Append("me AS vwPupilEvent_FinishTime, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PupilID AS vwPupilEvent_PupilID, ")
            viewText.Append(Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerTitle AS vwPupilEvent_PayerTitle, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerFirs")
            viewText.Append("tName AS vwPupilEvent_PayerFirstName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerLastName AS vwPupilEv")
            ' The trailing CR LF completes the layout line for T.PayerMobile1, so the next
            ' fragment begins with the indent for T.PayerEmail.
            viewText.Append("ent_PayerLastName, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerMobile1 AS vwPupilEvent_PayerMobile1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))
            viewText.Append("            T.PayerEmail AS vwPupilEvent_PayerEmail, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerAddres")
            viewText.Append("sLine1 AS vwPupilEvent_PayerAddressLine1, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerAddressLine2 AS v")
            viewText.Append("wPupilEvent_PayerAddressLine2, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerTown AS vwPupilEvent_PayerTo")
            viewText.Append("wn, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.PayerCounty AS vwPupilEvent_PayerCounty, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Pay")
            viewText.Append("erPostCode AS vwPupilEvent_PayerPostCode, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LedgerCodeDsc AS vwPup")
            viewText.Append("ilEvent_LedgerCodeDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.LedgerCodeShortDsc AS vwPupilEvent_Ledger")
            viewText.Append("CodeShortDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventTypeDsc AS vwPupilEvent_EventTypeDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"     ")
            viewText.Append("       T.EventPeriodDsc AS vwPupilEvent_EventPeriodDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventLev")
            viewText.Append("elDsc AS vwPupilEvent_EventLevelDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventSectionDsc AS vwPupilE")
            viewText.Append("vent_EventSectionDsc, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.VenueID AS vwPupilEvent_VenueID, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"       ")
            viewText.Append("     T.Attended AS vwPupilEvent_Attended, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.EventDelegate AS vwPup")
            viewText.Append("ilEvent_EventDelegate, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"            T.Debtor AS vwPupilEvent_Debtor, "&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        ")
            ' The source is the store extent. The ) closing the subquery ends this fragment, and
            ' its alias is appended separately next. Every T1 reference in the constructor depends
            ' on that alias.
            viewText.Append("    True AS _from0"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"        FROM ModelsStoreContainer.vwPupilEvents AS T"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"    ) ")
            ' Appending AS T1 completes the query, so the outer FROM reads the subquery as T1.
            viewText.Append("AS T1")
            ' The key is the conceptual set Entities.vwPupilEvents that this text constructs.
            ' GetView588 covers the same data under the store key
            ' ModelsStoreContainer.vwPupilEvents.
            Return New KeyValuePair(Of String, String)("Entities.vwPupilEvents", viewText.ToString)
        End Function

    End Class
End Namespace
