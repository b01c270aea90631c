' Supplies Entity Framework with ready-made Entity SQL query views for three entity sets: online
' application lines, debtor billing adjustments and portal parameters. Each private function
' builds one view string in its own StringBuilder and returns it paired with the name of the
' entity set it maps, so a view and its key always travel together. Every view has the same
' two-level shape. An inner SELECT reads one store table aliased T and renames each column with a
' table-prefixed alias, and an outer SELECT VALUE feeds those aliases by position into the model
' type's constructor. The functions share no state, so they can be called in any order and any
' number of times.
Imports System.Data.Mapping
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Builds the query view for the tblOnlineApplicationLines set. Because the function is
        ''' Private, only code inside this class can call it. Each call builds a fresh string, so
        ''' repeated calls return equal text and no call affects another.
        ''' </summary>
        Private Function GetView460() As KeyValuePair(Of String, String)
            ' The constructor argument is only an initial capacity hint for the builder. If the
            ' appended text runs longer than 8959 characters, the StringBuilder grows on its own.
            ' If it is shorter, the spare room is unused. Either way the returned text is the
            ' same, so editing the query does not require changing this number.
            Dim viewText As StringBuilder = New StringBuilder(8959)
            ' The text after "--" is an Entity SQL comment, which runs to the end of its line. The
            ' vbCrLf that follows it is what ends the comment. Without that line break, the
            ' constructor call on the next line would be commented out and the view would no
            ' longer parse.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblOnlineApplicationLines" & vbCrLf & "        [Models.tb")
            ' The literals are cut at fixed widths, not at token boundaries. "[Models.tb" and
            ' "lOnlineApplicationLine]" together form the type name. Only the joined text matters,
            ' so renaming a column may mean editing two adjacent Append calls and keeping the
            ' characters contiguous across the split.
            viewText.Append("lOnlineApplicationLine](T1.tblOnlineApplicationLine_OnlineApplicationLineID, T1.")
            ' Entity SQL type constructors take their arguments by position. Each T1 alias here
            ' therefore fills the model property at the same index. Reordering this list, or the
            ' model type's properties, without matching the other would put values into the wrong
            ' properties or fail when the view is validated against the model.
            viewText.Append("tblOnlineApplicationLine_OnlineApplicationID, T1.tblOnlineApplicationLine_Parent")
            viewText.Append("1RelationshipType, T1.tblOnlineApplicationLine_Parent2RelationshipType, T1.tblOn")
            viewText.Append("lineApplicationLine_Activity, T1.tblOnlineApplicationLine_ActivityRate, T1.tblOn")
            viewText.Append("lineApplicationLine_StartDate, T1.tblOnlineApplicationLine_Notes, T1.tblOnlineAp")
            viewText.Append("plicationLine_ProspectusActivity, T1.tblOnlineApplicationLine_Cost, T1.tblOnline")
            viewText.Append("ApplicationLine_RemissionAmt, T1.tblOnlineApplicationLine_VenueContactID, T1.tbl")
            viewText.Append("OnlineApplicationLine_Remission, T1.tblOnlineApplicationLine_Subject, T1.tblOnli")
            viewText.Append("neApplicationLine_BillingType, T1.tblOnlineApplicationLine_PupilID, T1.tblOnline")
            viewText.Append("ApplicationLine_PupilIsDebtor, T1.tblOnlineApplicationLine_PupilTitle, T1.tblOnl")
            viewText.Append("ineApplicationLine_PupilFirstName, T1.tblOnlineApplicationLine_PupilLastName, T1")
            viewText.Append(".tblOnlineApplicationLine_PupilDOB, T1.tblOnlineApplicationLine_PupilAddressLine")
            viewText.Append("1, T1.tblOnlineApplicationLine_PupilAddressLine2, T1.tblOnlineApplicationLine_Pu")
            viewText.Append("pilTown, T1.tblOnlineApplicationLine_PupilCounty, T1.tblOnlineApplicationLine_Pu")
            viewText.Append("pilPostCode, T1.tblOnlineApplicationLine_PupilEthnicGroup, T1.tblOnlineApplicati")
            viewText.Append("onLine_PupilFunding, T1.tblOnlineApplicationLine_PupilAdult, T1.tblOnlineApplica")
            viewText.Append("tionLine_PupilGender, T1.tblOnlineApplicationLine_PupilEmergencyContactNo, T1.tb")
            viewText.Append("lOnlineApplicationLine_PupilEmail, T1.tblOnlineApplicationLine_PupilMobile, T1.t")
            viewText.Append("blOnlineApplicationLine_PupilLandline, T1.tblOnlineApplicationLine_Parent1Title,")
            viewText.Append(" T1.tblOnlineApplicationLine_Parent1FirstName, T1.tblOnlineApplicationLine_Paren")
            viewText.Append("t1LastName, T1.tblOnlineApplicationLine_Parent1AddressLine1, T1.tblOnlineApplica")
            viewText.Append("tionLine_Parent1AddressLine2, T1.tblOnlineApplicationLine_Parent1Town, T1.tblOnl")
            viewText.Append("ineApplicationLine_Parent1County, T1.tblOnlineApplicationLine_Parent1PostCode, T")
            viewText.Append("1.tblOnlineApplicationLine_Parent1Landline1, T1.tblOnlineApplicationLine_Parent1")
            viewText.Append("Mobile1, T1.tblOnlineApplicationLine_Parent1Email, T1.tblOnlineApplicationLine_D")
            viewText.Append("ebtorIsParent1, T1.tblOnlineApplicationLine_Parent2Title, T1.tblOnlineApplicatio")
            viewText.Append("nLine_Parent2FirstName, T1.tblOnlineApplicationLine_Parent2LastName, T1.tblOnlin")
            viewText.Append("eApplicationLine_Parent2AddressLine1, T1.tblOnlineApplicationLine_Parent2Address")
            viewText.Append("Line2, T1.tblOnlineApplicationLine_Parent2Town, T1.tblOnlineApplicationLine_Pare")
            viewText.Append("nt2County, T1.tblOnlineApplicationLine_Parent2PostCode, T1.tblOnlineApplicationL")
            viewText.Append("ine_Parent2Landline1, T1.tblOnlineApplicationLine_Parent2Mobile1, T1.tblOnlineAp")
            viewText.Append("plicationLine_Parent2Email, T1.tblOnlineApplicationLine_ConsentDate1, T1.tblOnli")
            viewText.Append("neApplicationLine_ConsentDate2, T1.tblOnlineApplicationLine_ConsentDate3, T1.tbl")
            viewText.Append("OnlineApplicationLine_ConsentDate4, T1.tblOnlineApplicationLine_FSM, T1.tblOnlin")
            viewText.Append("eApplicationLine_LAC, T1.tblOnlineApplicationLine_SEN, T1.tblOnlineApplicationLi")
            viewText.Append("ne_PupilMiddleName, T1.tblOnlineApplicationLine_hasSEN, T1.tblOnlineApplicationL")
            viewText.Append("ine_Disability, T1.tblOnlineApplicationLine_HireRequired, T1.tblOnlineApplicatio")
            viewText.Append("nLine_GroupNotes, T1.tblOnlineApplicationLine_EventScheduleID, T1.tblOnlineAppli")
            viewText.Append("cationLine_PupilMedicalNotes, T1.tblOnlineApplicationLine_EventInterestSourceID,")
            viewText.Append(" T1.tblOnlineApplicationLine_OtherEventInterestSource, T1.tblOnlineApplicationLi")
            ' This closing parenthesis ends the constructor's argument list, and the FROM opens
            ' the subquery that defines T1. Every name used above must appear as an alias in the
            ' SELECT below. An argument with no matching alias makes the whole view invalid, not
            ' just that one property.
            viewText.Append("ne_Assessment, T1.tblOnlineApplicationLine_PupilSchool)" & vbCrLf & "    FROM (" & vbCrLf & "        SEL")
            ' Each line of the inner SELECT maps one store column to a prefixed alias. For
            ' example, T.OnlineApplicationLineID becomes
            ' T1.tblOnlineApplicationLine_OnlineApplicationLineID and then the first constructor
            ' argument, so it fills the first property of the entity. A change to a store column
            ' name touches only the left side of its AS; the alias can stay as it is.
            viewText.Append("ECT " & vbCrLf & "            T.OnlineApplicationLineID AS tblOnlineApplicationLine_OnlineAp")
            viewText.Append("plicationLineID, " & vbCrLf & "            T.OnlineApplicationID AS tblOnlineApplicationLine")
            viewText.Append("_OnlineApplicationID, " & vbCrLf & "            T.Parent1RelationshipType AS tblOnlineApplic")
            viewText.Append("ationLine_Parent1RelationshipType, " & vbCrLf & "            T.Parent2RelationshipType AS tb")
            viewText.Append("lOnlineApplicationLine_Parent2RelationshipType, " & vbCrLf & "            T.Activity AS tblO")
            viewText.Append("nlineApplicationLine_Activity, " & vbCrLf & "            T.ActivityRate AS tblOnlineApplicat")
            viewText.Append("ionLine_ActivityRate, " & vbCrLf & "            T.StartDate AS tblOnlineApplicationLine_Star")
            viewText.Append("tDate, " & vbCrLf & "            T.Notes AS tblOnlineApplicationLine_Notes, " & vbCrLf & "            T.")
            viewText.Append("ProspectusActivity AS tblOnlineApplicationLine_ProspectusActivity, " & vbCrLf & "           ")
            viewText.Append(" T.Cost AS tblOnlineApplicationLine_Cost, " & vbCrLf & "            T.RemissionAmt AS tblOnl")
            viewText.Append("ineApplicationLine_RemissionAmt, " & vbCrLf & "            T.VenueContactID AS tblOnlineAppl")
            viewText.Append("icationLine_VenueContactID, " & vbCrLf & "            T.Remission AS tblOnlineApplicationLin")
            viewText.Append("e_Remission, " & vbCrLf & "            T.Subject AS tblOnlineApplicationLine_Subject, " & vbCrLf & "    ")
            viewText.Append("        T.BillingType AS tblOnlineApplicationLine_BillingType, " & vbCrLf & "            T.P")
            viewText.Append("upilID AS tblOnlineApplicationLine_PupilID, " & vbCrLf & "            T.PupilIsDebtor AS tbl")
            viewText.Append("OnlineApplicationLine_PupilIsDebtor, " & vbCrLf & "            T.PupilTitle AS tblOnlineAppl")
            viewText.Append("icationLine_PupilTitle, " & vbCrLf & "            T.PupilFirstName AS tblOnlineApplicationLi")
            viewText.Append("ne_PupilFirstName, " & vbCrLf & "            T.PupilLastName AS tblOnlineApplicationLine_Pup")
            viewText.Append("ilLastName, " & vbCrLf & "            T.PupilDOB AS tblOnlineApplicationLine_PupilDOB, " & vbCrLf & "   ")
            viewText.Append("         T.PupilAddressLine1 AS tblOnlineApplicationLine_PupilAddressLine1, " & vbCrLf & "  ")
            viewText.Append("          T.PupilAddressLine2 AS tblOnlineApplicationLine_PupilAddressLine2, " & vbCrLf & " ")
            viewText.Append("           T.PupilTown AS tblOnlineApplicationLine_PupilTown, " & vbCrLf & "            T.Pu")
            viewText.Append("pilCounty AS tblOnlineApplicationLine_PupilCounty, " & vbCrLf & "            T.PupilPostCode")
            viewText.Append(" AS tblOnlineApplicationLine_PupilPostCode, " & vbCrLf & "            T.PupilEthnicGroup AS ")
            viewText.Append("tblOnlineApplicationLine_PupilEthnicGroup, " & vbCrLf & "            T.PupilFunding AS tblOn")
            viewText.Append("lineApplicationLine_PupilFunding, " & vbCrLf & "            T.PupilAdult AS tblOnlineApplica")
            viewText.Append("tionLine_PupilAdult, " & vbCrLf & "            T.PupilGender AS tblOnlineApplicationLine_Pup")
            viewText.Append("ilGender, " & vbCrLf & "            T.PupilEmergencyContactNo AS tblOnlineApplicationLine_Pu")
            viewText.Append("pilEmergencyContactNo, " & vbCrLf & "            T.PupilEmail AS tblOnlineApplicationLine_Pu")
            ' This literal ends with vbCr, and the next Append begins with vbLf. Joined, they form
            ' the same CRLF pair that separates every other line, so the split across two calls
            ' makes no difference to the result. If only one half is removed, that spot is left
            ' with a lone control character instead of the usual separator.
            viewText.Append("pilEmail, " & vbCrLf & "            T.PupilMobile AS tblOnlineApplicationLine_PupilMobile, " & vbCr)
            viewText.Append(vbLf & "            T.PupilLandline AS tblOnlineApplicationLine_PupilLandline, " & vbCrLf & "      ")
            viewText.Append("      T.Parent1Title AS tblOnlineApplicationLine_Parent1Title, " & vbCrLf & "            T.P")
            viewText.Append("arent1FirstName AS tblOnlineApplicationLine_Parent1FirstName, " & vbCrLf & "            T.Pa")
            viewText.Append("rent1LastName AS tblOnlineApplicationLine_Parent1LastName, " & vbCrLf & "            T.Paren")
            viewText.Append("t1AddressLine1 AS tblOnlineApplicationLine_Parent1AddressLine1, " & vbCrLf & "            T.")
            viewText.Append("Parent1AddressLine2 AS tblOnlineApplicationLine_Parent1AddressLine2, " & vbCrLf & "         ")
            viewText.Append("   T.Parent1Town AS tblOnlineApplicationLine_Parent1Town, " & vbCrLf & "            T.Parent")
            viewText.Append("1County AS tblOnlineApplicationLine_Parent1County, " & vbCrLf & "            T.Parent1PostCo")
            viewText.Append("de AS tblOnlineApplicationLine_Parent1PostCode, " & vbCrLf & "            T.Parent1Landline1")
            viewText.Append(" AS tblOnlineApplicationLine_Parent1Landline1, " & vbCrLf & "            T.Parent1Mobile1 AS")
            viewText.Append(" tblOnlineApplicationLine_Parent1Mobile1, " & vbCrLf & "            T.Parent1Email AS tblOnl")
            viewText.Append("ineApplicationLine_Parent1Email, " & vbCrLf & "            T.DebtorIsParent1 AS tblOnlineApp")
            viewText.Append("licationLine_DebtorIsParent1, " & vbCrLf & "            T.Parent2Title AS tblOnlineApplicati")
            viewText.Append("onLine_Parent2Title, " & vbCrLf & "            T.Parent2FirstName AS tblOnlineApplicationLin")
            viewText.Append("e_Parent2FirstName, " & vbCrLf & "            T.Parent2LastName AS tblOnlineApplicationLine_")
            viewText.Append("Parent2LastName, " & vbCrLf & "            T.Parent2AddressLine1 AS tblOnlineApplicationLine")
            viewText.Append("_Parent2AddressLine1, " & vbCrLf & "            T.Parent2AddressLine2 AS tblOnlineApplicatio")
            viewText.Append("nLine_Parent2AddressLine2, " & vbCrLf & "            T.Parent2Town AS tblOnlineApplicationLi")
            viewText.Append("ne_Parent2Town, " & vbCrLf & "            T.Parent2County AS tblOnlineApplicationLine_Parent")
            viewText.Append("2County, " & vbCrLf & "            T.Parent2PostCode AS tblOnlineApplicationLine_Parent2Post")
            viewText.Append("Code, " & vbCrLf & "            T.Parent2Landline1 AS tblOnlineApplicationLine_Parent2Landli")
            viewText.Append("ne1, " & vbCrLf & "            T.Parent2Mobile1 AS tblOnlineApplicationLine_Parent2Mobile1, ")
            ' This Append starts with the line break that ends the Parent2Mobile1 line. The
            ' separator sits at the head of one call rather than the tail of the previous one,
            ' which again has no effect on the joined query.
            viewText.Append(vbCrLf & "            T.Parent2Email AS tblOnlineApplicationLine_Parent2Email, " & vbCrLf & "       ")
            viewText.Append("     T.ConsentDate1 AS tblOnlineApplicationLine_ConsentDate1, " & vbCrLf & "            T.Co")
            viewText.Append("nsentDate2 AS tblOnlineApplicationLine_ConsentDate2, " & vbCrLf & "            T.ConsentDate")
            viewText.Append("3 AS tblOnlineApplicationLine_ConsentDate3, " & vbCrLf & "            T.ConsentDate4 AS tblO")
            viewText.Append("nlineApplicationLine_ConsentDate4, " & vbCrLf & "            T.FSM AS tblOnlineApplicationLi")
            viewText.Append("ne_FSM, " & vbCrLf & "            T.LAC AS tblOnlineApplicationLine_LAC, " & vbCrLf & "            T.SEN")
            viewText.Append(" AS tblOnlineApplicationLine_SEN, " & vbCrLf & "            T.PupilMiddleName AS tblOnlineAp")
            viewText.Append("plicationLine_PupilMiddleName, " & vbCrLf & "            T.hasSEN AS tblOnlineApplicationLin")
            viewText.Append("e_hasSEN, " & vbCrLf & "            T.Disability AS tblOnlineApplicationLine_Disability, " & vbCrLf & " ")
            viewText.Append("           T.HireRequired AS tblOnlineApplicationLine_HireRequired, " & vbCrLf & "          ")
            viewText.Append("  T.GroupNotes AS tblOnlineApplicationLine_GroupNotes, " & vbCrLf & "            T.EventSche")
            viewText.Append("duleID AS tblOnlineApplicationLine_EventScheduleID, " & vbCrLf & "            T.PupilMedical")
            viewText.Append("Notes AS tblOnlineApplicationLine_PupilMedicalNotes, " & vbCrLf & "            T.EventIntere")
            viewText.Append("stSourceID AS tblOnlineApplicationLine_EventInterestSourceID, " & vbCrLf & "            T.Ot")
            viewText.Append("herEventInterestSource AS tblOnlineApplicationLine_OtherEventInterestSource, " & vbCrLf & " ")
            viewText.Append("           T.Assessment AS tblOnlineApplicationLine_Assessment, " & vbCrLf & "            T.")
            ' The constant column _from0 is projected with the value True for every row, but no
            ' argument of the outer constructor uses it. Removing it does not change the
            ' properties of the constructed entity. Keep the trailing comma on PupilSchool
            ' consistent with it, because _from0 is the last item in the list.
            viewText.Append("PupilSchool AS tblOnlineApplicationLine_PupilSchool, " & vbCrLf & "            True AS _from")
            ' ModelsStoreContainer.tblOnlineApplicationLine names the table through the store-side
            ' entity container. There is no WHERE clause, so each row of the table yields exactly
            ' one entity. Column values, nulls included, reach the constructor unchanged, and any
            ' null handling is left to the model property definitions.
            viewText.Append("0" & vbCrLf & "        FROM ModelsStoreContainer.tblOnlineApplicationLine AS T" & vbCrLf & "    ) AS T1")
            ' The key must equal the entity set's full name, the container followed by the set, as
            ' declared in the conceptual model. That name is how this view is matched to its set.
            ' A key that names no set, or a set given two views, leaves the mapping inconsistent.
            Return New KeyValuePair(Of String, String)("Entities.tblOnlineApplicationLines", viewText.ToString)
        End Function

        ''' <summary>
        ''' Builds the query view for the tblDebtorBillingAdjustments set. It follows the same
        ''' pattern as GetView460, but reads a smaller table. Nothing here depends on GetView460
        ''' having run first.
        ''' </summary>
        Private Function GetView461() As KeyValuePair(Of String, String)
            ' As in the other functions, 2074 is only the builder's starting capacity. The
            ' StringBuilder enlarges itself if the query text outgrows it, so the number places no
            ' limit on how long the view can be.
            Dim viewText As StringBuilder = New StringBuilder(2074)
            ' The "-- Constructing" comment is again closed by the vbCrLf that follows it. That
            ' line break is what keeps the type constructor from becoming part of the comment.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblDebtorBillingAdjustments" & vbCrLf & "        [Models.")
            ' Sixteen arguments go to the constructor, starting with DebtorBillingAdjustment and
            ' ending with AdjustmentType. The inner SELECT projects the same sixteen aliases plus
            ' _from0, giving seventeen columns. Adding a property to the model type means adding a
            ' column in both lists, at the position matching the property.
            viewText.Append("tblDebtorBillingAdjustment](T1.tblDebtorBillingAdjustment_DebtorBillingAdjustmen")
            viewText.Append("t, T1.tblDebtorBillingAdjustment_AdjDate, T1.tblDebtorBillingAdjustment_Adjustme")
            viewText.Append("ntDsc, T1.tblDebtorBillingAdjustment_AdjustmentAmt, T1.tblDebtorBillingAdjustmen")
            viewText.Append("t_Status, T1.tblDebtorBillingAdjustment_Debtor, T1.tblDebtorBillingAdjustment_Bi")
            viewText.Append("llingPeriod, T1.tblDebtorBillingAdjustment_ActivityRate, T1.tblDebtorBillingAdju")
            viewText.Append("stment_Quantity, T1.tblDebtorBillingAdjustment_Duration, T1.tblDebtorBillingAdju")
            viewText.Append("stment_NoOfSessions, T1.tblDebtorBillingAdjustment_InvoiceTransID, T1.tblDebtorB")
            viewText.Append("illingAdjustment_Funding, T1.tblDebtorBillingAdjustment_LedgerCodeID, T1.tblDebt")
            ' The space appended after vbCrLf and the three spaces that start the next call
            ' together make the four-space indent before FROM. This is whitespace only and has no
            ' effect on how the query is evaluated.
            viewText.Append("orBillingAdjustment_Department, T1.tblDebtorBillingAdjustment_AdjustmentType)" & vbCrLf & " ")
            viewText.Append("   FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.DebtorBillingAdjustment AS tblDebtorBi")
            ' A worked case: store column T.AdjDate is renamed tblDebtorBillingAdjustment_AdjDate.
            ' That alias is the second name in the constructor list above, so AdjDate fills the
            ' second property of the entity. Moving either occurrence alone would hand AdjDate to
            ' a different property.
            viewText.Append("llingAdjustment_DebtorBillingAdjustment, " & vbCrLf & "            T.AdjDate AS tblDebtorBil")
            viewText.Append("lingAdjustment_AdjDate, " & vbCrLf & "            T.AdjustmentDsc AS tblDebtorBillingAdjustm")
            viewText.Append("ent_AdjustmentDsc, " & vbCrLf & "            T.AdjustmentAmt AS tblDebtorBillingAdjustment_A")
            viewText.Append("djustmentAmt, " & vbCrLf & "            T.Status AS tblDebtorBillingAdjustment_Status, " & vbCrLf & "   ")
            viewText.Append("         T.Debtor AS tblDebtorBillingAdjustment_Debtor, " & vbCrLf & "            T.BillingP")
            viewText.Append("eriod AS tblDebtorBillingAdjustment_BillingPeriod, " & vbCrLf & "            T.ActivityRate ")
            viewText.Append("AS tblDebtorBillingAdjustment_ActivityRate, " & vbCrLf & "            T.Quantity AS tblDebto")
            viewText.Append("rBillingAdjustment_Quantity, " & vbCrLf & "            T.Duration AS tblDebtorBillingAdjustm")
            viewText.Append("ent_Duration, " & vbCrLf & "            T.NoOfSessions AS tblDebtorBillingAdjustment_NoOfSes")
            viewText.Append("sions, " & vbCrLf & "            T.InvoiceTransID AS tblDebtorBillingAdjustment_InvoiceTrans")
            ' Funding, LedgerCodeID and Department are passed through exactly as the store holds
            ' them. The view neither converts nor defaults them, so any type compatibility between
            ' store and model columns has to hold without help from this text.
            viewText.Append("ID, " & vbCrLf & "            T.Funding AS tblDebtorBillingAdjustment_Funding, " & vbCrLf & "           ")
            viewText.Append(" T.LedgerCodeID AS tblDebtorBillingAdjustment_LedgerCodeID, " & vbCrLf & "            T.Depa")
            viewText.Append("rtment AS tblDebtorBillingAdjustment_Department, " & vbCrLf & "            T.AdjustmentType ")
            ' _from0 closes the inner SELECT list with the constant True, just as in the other
            ' views. It is not one of the sixteen constructor arguments.
            viewText.Append("AS tblDebtorBillingAdjustment_AdjustmentType, " & vbCrLf & "            True AS _from0" & vbCrLf & "    ")
            ' The source is ModelsStoreContainer.tblDebtorBillingAdjustment, read without any
            ' filter. Each stored adjustment row becomes one tblDebtorBillingAdjustment entity, so
            ' an empty table yields an empty set rather than an error.
            viewText.Append("    FROM ModelsStoreContainer.tblDebtorBillingAdjustment AS T" & vbCrLf & "    ) AS T1")
            ' The pair's key, Entities.tblDebtorBillingAdjustments, must match the set declared in
            ' the conceptual model. The value is the full query text joined from every Append
            ' above, in the order they were made.
            Return New KeyValuePair(Of String, String)("Entities.tblDebtorBillingAdjustments", viewText.ToString)
        End Function

        ''' <summary>
        ''' Builds the query view for the tblParameterPortals set. The structure is the same as in
        ''' the other two functions: a constructor fed positionally by a single-table subquery with
        ''' no filter, so every stored row becomes one entity.
        ''' </summary>
        Private Function GetView462() As KeyValuePair(Of String, String)
            ' 7747 is the builder's initial capacity only. Growth past it is automatic, so the
            ' query can be edited freely without updating this value.
            Dim viewText As StringBuilder = New StringBuilder(7747)
            ' As in the other views, the vbCrLf after the "--" comment keeps the
            ' [Models.tblParameterPortal] constructor on its own line and outside the comment.
            viewText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblParameterPortals" & vbCrLf & "        [Models.tblParam")
            ' The argument list begins with tblParameterPortal_ID and ends with
            ' tblParameterPortal_ConvertToProperCase. Each position must match the order of the
            ' properties on the model type, because Entity SQL type constructors bind their
            ' arguments by position, not by name.
            viewText.Append("eterPortal](T1.tblParameterPortal_ID, T1.tblParameterPortal_HeaderLogo, T1.tblPa")
            viewText.Append("rameterPortal_FooterLogo, T1.tblParameterPortal_OnlineTheme, T1.tblParameterPort")
            viewText.Append("al_LastSuccessfulSync, T1.tblParameterPortal_LastSyncStart, T1.tblParameterPorta")
            viewText.Append("l_ReturnURL, T1.tblParameterPortal_OfferDirectDebit, T1.tblParameterPortal_HelpU")
            viewText.Append("RL, T1.tblParameterPortal_DirectDebitFormURL, T1.tblParameterPortal_Title, T1.tb")
            viewText.Append("lParameterPortal_RegistrationIntroText, T1.tblParameterPortal_ApplicationIntroTe")
            viewText.Append("xt, T1.tblParameterPortal_PrivacyText, T1.tblParameterPortal_PaymentText, T1.tbl")
            viewText.Append("ParameterPortal_TermsandConditionsURL, T1.tblParameterPortal_RequestEthnicity, T")
            viewText.Append("1.tblParameterPortal_RequestEmergencyContactNo, T1.tblParameterPortal_OfferAdult")
            viewText.Append("Tuition, T1.tblParameterPortal_ActivityNotesText, T1.tblParameterPortal_FirstNam")
            viewText.Append("eLabelText, T1.tblParameterPortal_AddressLine1HelpText, T1.tblParameterPortal_Pr")
            viewText.Append("ovisionType, T1.tblParameterPortal_RequestRemissionInfo, T1.tblParameterPortal_C")
            viewText.Append("anAddPupils, T1.tblParameterPortal_CanChangeSessionDuration, T1.tblParameterPort")
            viewText.Append("al_ShowStartASAP, T1.tblParameterPortal_ShowStartNextTerm, T1.tblParameterPortal")
            viewText.Append("_SyncPupilMedicalAndDietaryNotes, T1.tblParameterPortal_SyncPupilContactDetail, ")
            viewText.Append("T1.tblParameterPortal_PupilReportsRequireAuthorisation, T1.tblParameterPortal_Sh")
            viewText.Append("owPaidIndicatorOnRegister, T1.tblParameterPortal_RequestConsentInfo, T1.tblParam")
            viewText.Append("eterPortal_DisplayTown, T1.tblParameterPortal_ShowStartNextHalfTerm, T1.tblParam")
            ' MinAge and MaxAge, like every other column here, are passed straight from the store.
            ' The view applies no range check or ordering between them, so whatever the table
            ' holds is what the entity carries.
            viewText.Append("eterPortal_MinAge, T1.tblParameterPortal_MaxAge, T1.tblParameterPortal_RequestFS")
            viewText.Append("M, T1.tblParameterPortal_RequestLAC, T1.tblParameterPortal_RequestSEN, T1.tblPar")
            viewText.Append("ameterPortal_ShowMonetaryValues, T1.tblParameterPortal_ShowParent2Details, T1.tb")
            viewText.Append("lParameterPortal_DisplaySENTickbox, T1.tblParameterPortal_RequestDisability, T1.")
            viewText.Append("tblParameterPortal_SchoolDsc, T1.tblParameterPortal_CentreDsc, T1.tblParameterPo")
            viewText.Append("rtal_GroupDsc, T1.tblParameterPortal_PayerRegistrationText, T1.tblParameterPorta")
            viewText.Append("l_PupilText, T1.tblParameterPortal_ParentText, T1.tblParameterPortal_WelcomeText")
            viewText.Append(", T1.tblParameterPortal_PupilDsc, T1.tblParameterPortal_IncludeBusinessAddressOn")
            viewText.Append("Emails, T1.tblParameterPortal_IncludeBusinessTelNoOnEmails, T1.tblParameterPorta")
            viewText.Append("l_IncludeBusinessEmailOnEmails, T1.tblParameterPortal_IncludeAdultPupils, T1.tbl")
            viewText.Append("ParameterPortal_VenueText, T1.tblParameterPortal_CanAddPupilsFromWaitingList, T1")
            viewText.Append(".tblParameterPortal_PrivacyCheckedByDefault, T1.tblParameterPortal_RequestAssess")
            viewText.Append("mentInformation, T1.tblParameterPortal_ShowAssessmentOnManagersReports, T1.tblPa")
            viewText.Append("rameterPortal_DDMandatory, T1.tblParameterPortal_CheckoutText, T1.tblParameterPo")
            viewText.Append("rtal_RequestPupilSchool, T1.tblParameterPortal_ShowOutstandingInvoices, T1.tblPa")
            ' This parenthesis closes the constructor after ConvertToProperCase. The following
            ' FROM ( opens the subquery. Every alias named in the argument list must be produced
            ' by that subquery, or the view fails as a whole.
            viewText.Append("rameterPortal_ConvertToProperCase)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.I")
            ' T.ID is mapped to tblParameterPortal_ID, the first constructor argument, so it fills
            ' the first property of the entity. The remaining columns follow in the same order in
            ' both lists, which is what keeps each value aligned with its property.
            viewText.Append("D AS tblParameterPortal_ID, " & vbCrLf & "            T.HeaderLogo AS tblParameterPortal_Hea")
            viewText.Append("derLogo, " & vbCrLf & "            T.FooterLogo AS tblParameterPortal_FooterLogo, " & vbCrLf & "        ")
            viewText.Append("    T.OnlineTheme AS tblParameterPortal_OnlineTheme, " & vbCrLf & "            T.LastSuccess")
            viewText.Append("fulSync AS tblParameterPortal_LastSuccessfulSync, " & vbCrLf & "            T.LastSyncStart ")
            viewText.Append("AS tblParameterPortal_LastSyncStart, " & vbCrLf & "            T.ReturnURL AS tblParameterPo")
            viewText.Append("rtal_ReturnURL, " & vbCrLf & "            T.OfferDirectDebit AS tblParameterPortal_OfferDire")
            viewText.Append("ctDebit, " & vbCrLf & "            T.HelpURL AS tblParameterPortal_HelpURL, " & vbCrLf & "            T.")
            viewText.Append("DirectDebitFormURL AS tblParameterPortal_DirectDebitFormURL, " & vbCrLf & "            T.Tit")
            viewText.Append("le AS tblParameterPortal_Title, " & vbCrLf & "            T.RegistrationIntroText AS tblPara")
            viewText.Append("meterPortal_RegistrationIntroText, " & vbCrLf & "            T.ApplicationIntroText AS tblPa")
            viewText.Append("rameterPortal_ApplicationIntroText, " & vbCrLf & "            T.PrivacyText AS tblParameterP")
            viewText.Append("ortal_PrivacyText, " & vbCrLf & "            T.PaymentText AS tblParameterPortal_PaymentText")
            viewText.Append(", " & vbCrLf & "            T.TermsandConditionsURL AS tblParameterPortal_TermsandConditions")
            ' This call ends with a bare vbCrLf, and the next call supplies the indentation for
            ' the RequestEmergencyContactNo line. The split point affects only how the text is
            ' assembled, not the joined query.
            viewText.Append("URL, " & vbCrLf & "            T.RequestEthnicity AS tblParameterPortal_RequestEthnicity, " & vbCrLf)
            viewText.Append("            T.RequestEmergencyContactNo AS tblParameterPortal_RequestEmergencyCo")
            viewText.Append("ntactNo, " & vbCrLf & "            T.OfferAdultTuition AS tblParameterPortal_OfferAdultTuiti")
            ' The vbCr here and the vbLf at the start of the next Append together form one CRLF
            ' line separator, the same as the vbCrLf used elsewhere. Deleting only one of the two
            ' halves would leave a lone control character at that spot.
            viewText.Append("on, " & vbCrLf & "            T.ActivityNotesText AS tblParameterPortal_ActivityNotesText, " & vbCr)
            viewText.Append(vbLf & "            T.FirstNameLabelText AS tblParameterPortal_FirstNameLabelText, " & vbCrLf & "  ")
            viewText.Append("          T.AddressLine1HelpText AS tblParameterPortal_AddressLine1HelpText, " & vbCrLf & " ")
            viewText.Append("           T.ProvisionType AS tblParameterPortal_ProvisionType, " & vbCrLf & "            T.")
            viewText.Append("RequestRemissionInfo AS tblParameterPortal_RequestRemissionInfo, " & vbCrLf & "            T")
            viewText.Append(".CanAddPupils AS tblParameterPortal_CanAddPupils, " & vbCrLf & "            T.CanChangeSessi")
            viewText.Append("onDuration AS tblParameterPortal_CanChangeSessionDuration, " & vbCrLf & "            T.ShowS")
            viewText.Append("tartASAP AS tblParameterPortal_ShowStartASAP, " & vbCrLf & "            T.ShowStartNextTerm ")
            viewText.Append("AS tblParameterPortal_ShowStartNextTerm, " & vbCrLf & "            T.SyncPupilMedicalAndDiet")
            viewText.Append("aryNotes AS tblParameterPortal_SyncPupilMedicalAndDietaryNotes, " & vbCrLf & "            T.")
            viewText.Append("SyncPupilContactDetail AS tblParameterPortal_SyncPupilContactDetail, " & vbCrLf & "         ")
            viewText.Append("   T.PupilReportsRequireAuthorisation AS tblParameterPortal_PupilReportsRequireA")
            viewText.Append("uthorisation, " & vbCrLf & "            T.ShowPaidIndicatorOnRegister AS tblParameterPortal_")
            viewText.Append("ShowPaidIndicatorOnRegister, " & vbCrLf & "            T.RequestConsentInfo AS tblParameterP")
            viewText.Append("ortal_RequestConsentInfo, " & vbCrLf & "            T.DisplayTown AS tblParameterPortal_Disp")
            viewText.Append("layTown, " & vbCrLf & "            T.ShowStartNextHalfTerm AS tblParameterPortal_ShowStartNe")
            viewText.Append("xtHalfTerm, " & vbCrLf & "            T.MinAge AS tblParameterPortal_MinAge, " & vbCrLf & "            T")
            viewText.Append(".MaxAge AS tblParameterPortal_MaxAge, " & vbCrLf & "            T.RequestFSM AS tblParameter")
            viewText.Append("Portal_RequestFSM, " & vbCrLf & "            T.RequestLAC AS tblParameterPortal_RequestLAC, ")
            ' The line break before the RequestSEN line is supplied at the head of this Append
            ' rather than at the tail of the previous one. The resulting text is the same either
            ' way.
            viewText.Append(vbCrLf & "            T.RequestSEN AS tblParameterPortal_RequestSEN, " & vbCrLf & "            T.Sho")
            viewText.Append("wMonetaryValues AS tblParameterPortal_ShowMonetaryValues, " & vbCrLf & "            T.ShowPa")
            viewText.Append("rent2Details AS tblParameterPortal_ShowParent2Details, " & vbCrLf & "            T.DisplaySE")
            viewText.Append("NTickbox AS tblParameterPortal_DisplaySENTickbox, " & vbCrLf & "            T.RequestDisabil")
            viewText.Append("ity AS tblParameterPortal_RequestDisability, " & vbCrLf & "            T.SchoolDsc AS tblPar")
            viewText.Append("ameterPortal_SchoolDsc, " & vbCrLf & "            T.CentreDsc AS tblParameterPortal_CentreDs")
            viewText.Append("c, " & vbCrLf & "            T.GroupDsc AS tblParameterPortal_GroupDsc, " & vbCrLf & "            T.Paye")
            viewText.Append("rRegistrationText AS tblParameterPortal_PayerRegistrationText, " & vbCrLf & "            T.P")
            viewText.Append("upilText AS tblParameterPortal_PupilText, " & vbCrLf & "            T.ParentText AS tblParam")
            viewText.Append("eterPortal_ParentText, " & vbCrLf & "            T.WelcomeText AS tblParameterPortal_Welcome")
            viewText.Append("Text, " & vbCrLf & "            T.PupilDsc AS tblParameterPortal_PupilDsc, " & vbCrLf & "            T.I")
            ' Long identifiers such as IncludeBusinessAddressOnEmails are split across two Append
            ' calls in the alias part. When the column is renamed, both fragments must change
            ' together, or the alias will no longer match the name in the constructor list.
            viewText.Append("ncludeBusinessAddressOnEmails AS tblParameterPortal_IncludeBusinessAddressOnEmai")
            viewText.Append("ls, " & vbCrLf & "            T.IncludeBusinessTelNoOnEmails AS tblParameterPortal_IncludeBu")
            viewText.Append("sinessTelNoOnEmails, " & vbCrLf & "            T.IncludeBusinessEmailOnEmails AS tblParamete")
            viewText.Append("rPortal_IncludeBusinessEmailOnEmails, " & vbCrLf & "            T.IncludeAdultPupils AS tblP")
            viewText.Append("arameterPortal_IncludeAdultPupils, " & vbCrLf & "            T.VenueText AS tblParameterPort")
            viewText.Append("al_VenueText, " & vbCrLf & "            T.CanAddPupilsFromWaitingList AS tblParameterPortal_")
            viewText.Append("CanAddPupilsFromWaitingList, " & vbCrLf & "            T.PrivacyCheckedByDefault AS tblParam")
            viewText.Append("eterPortal_PrivacyCheckedByDefault, " & vbCrLf & "            T.RequestAssessmentInformation")
            viewText.Append(" AS tblParameterPortal_RequestAssessmentInformation, " & vbCrLf & "            T.ShowAssessm")
            viewText.Append("entOnManagersReports AS tblParameterPortal_ShowAssessmentOnManagersReports, " & vbCrLf & "  ")
            viewText.Append("          T.DDMandatory AS tblParameterPortal_DDMandatory, " & vbCrLf & "            T.Check")
            viewText.Append("outText AS tblParameterPortal_CheckoutText, " & vbCrLf & "            T.RequestPupilSchool A")
            viewText.Append("S tblParameterPortal_RequestPupilSchool, " & vbCrLf & "            T.ShowOutstandingInvoices")
            viewText.Append(" AS tblParameterPortal_ShowOutstandingInvoices, " & vbCrLf & "            T.ConvertToProperC")
            ' ConvertToProperCase is the last column passed to the constructor. The comma after it
            ' exists only because the constant _from0 column follows. _from0 is projected with the
            ' value True and is not consumed by the outer SELECT VALUE.
            viewText.Append("ase AS tblParameterPortal_ConvertToProperCase, " & vbCrLf & "            True AS _from0" & vbCrLf & "   ")
            ' The view reads ModelsStoreContainer.tblParameterPortal with no WHERE clause. If the
            ' table holds several rows, the set exposes one entity for each of them. If it holds
            ' none, the set is empty.
            viewText.Append("     FROM ModelsStoreContainer.tblParameterPortal AS T" & vbCrLf & "    ) AS T1")
            ' The key Entities.tblParameterPortals pairs this query with its entity set. It must
            ' match the set name declared in the conceptual model exactly, because that name is
            ' how the view is found and applied to the set.
            Return New KeyValuePair(Of String, String)("Entities.tblParameterPortals", viewText.ToString)
        End Function
    End Class
End Namespace
