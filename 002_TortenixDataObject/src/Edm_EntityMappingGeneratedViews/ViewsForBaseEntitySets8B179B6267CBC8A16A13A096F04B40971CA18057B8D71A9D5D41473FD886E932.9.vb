' Supplies precompiled Entity SQL mapping views for three store-side entity sets: online
' application lines, debtor billing adjustments and portal parameters. Each private function
' builds the text of one view in its own StringBuilder from fixed string fragments. It returns
' that text paired with the name of the store extent the view defines. Every view has the same
' two-level shape. An inner SELECT reads one conceptual entity set under the Entities container
' and renames each property to an entity-prefixed alias, and an outer SELECT VALUE passes those
' aliases by position into the store type constructor. The functions take no input, share no
' fields and keep no state between calls, so they can run in any order and always return the same
' text.
Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the online application line store set from the conceptual
        ''' tblOnlineApplicationLines set. The key of the returned pair is the store extent name and
        ''' the value is the Entity SQL text. The query has no WHERE, join or grouping, so each
        ''' source entity yields exactly one store row, with every property copied unchanged.
        ''' </summary>
        Private Function GetView227() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity of 8953 only sizes the first buffer. If the appended text turns out
            ' longer, the builder grows, and if it is shorter the spare space stays empty. Editing
            ' the query therefore never needs this number changed for the output to be correct.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(8953)
            ' The "-- Constructing" text is an Entity SQL line comment that runs to the end of its
            ' line, so the vbCrLf right after it is required. Without it, the type constructor
            ' that follows would become part of the comment. Fragment boundaries carry no meaning:
            ' "[Models.Sto" here and "re.tblOnlineApplicationLine]" on the next line join into one
            ' type name.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblOnlineApplicationLine" & vbCrLf & "        [Models.Sto")
            ' Type constructor arguments bind by position to the properties of the store type, so
            ' the order of this list must match that type's property order, not the inner SELECT's
            ' order. For example, swapping the Activity and ActivityRate arguments would put each
            ' value into the other property.
            builder.Append("re.tblOnlineApplicationLine](T1.tblOnlineApplicationLine_OnlineApplicationLineID")
            builder.Append(", T1.tblOnlineApplicationLine_OnlineApplicationID, T1.tblOnlineApplicationLine_P")
            builder.Append("arent1RelationshipType, T1.tblOnlineApplicationLine_Parent2RelationshipType, T1.")
            builder.Append("tblOnlineApplicationLine_Activity, T1.tblOnlineApplicationLine_ActivityRate, T1.")
            builder.Append("tblOnlineApplicationLine_StartDate, T1.tblOnlineApplicationLine_Notes, T1.tblOnl")
            builder.Append("ineApplicationLine_ProspectusActivity, T1.tblOnlineApplicationLine_Cost, T1.tblO")
            builder.Append("nlineApplicationLine_RemissionAmt, T1.tblOnlineApplicationLine_VenueContactID, T")
            builder.Append("1.tblOnlineApplicationLine_Remission, T1.tblOnlineApplicationLine_Subject, T1.tb")
            builder.Append("lOnlineApplicationLine_BillingType, T1.tblOnlineApplicationLine_PupilID, T1.tblO")
            builder.Append("nlineApplicationLine_PupilIsDebtor, T1.tblOnlineApplicationLine_PupilTitle, T1.t")
            builder.Append("blOnlineApplicationLine_PupilFirstName, T1.tblOnlineApplicationLine_PupilLastNam")
            builder.Append("e, T1.tblOnlineApplicationLine_PupilDOB, T1.tblOnlineApplicationLine_PupilAddres")
            builder.Append("sLine1, T1.tblOnlineApplicationLine_PupilAddressLine2, T1.tblOnlineApplicationLi")
            builder.Append("ne_PupilTown, T1.tblOnlineApplicationLine_PupilCounty, T1.tblOnlineApplicationLi")
            builder.Append("ne_PupilPostCode, T1.tblOnlineApplicationLine_PupilEthnicGroup, T1.tblOnlineAppl")
            builder.Append("icationLine_PupilFunding, T1.tblOnlineApplicationLine_PupilAdult, T1.tblOnlineAp")
            builder.Append("plicationLine_PupilGender, T1.tblOnlineApplicationLine_PupilEmergencyContactNo, ")
            builder.Append("T1.tblOnlineApplicationLine_PupilEmail, T1.tblOnlineApplicationLine_PupilMobile,")
            builder.Append(" T1.tblOnlineApplicationLine_PupilLandline, T1.tblOnlineApplicationLine_Parent1T")
            builder.Append("itle, T1.tblOnlineApplicationLine_Parent1FirstName, T1.tblOnlineApplicationLine_")
            builder.Append("Parent1LastName, T1.tblOnlineApplicationLine_Parent1AddressLine1, T1.tblOnlineAp")
            builder.Append("plicationLine_Parent1AddressLine2, T1.tblOnlineApplicationLine_Parent1Town, T1.t")
            builder.Append("blOnlineApplicationLine_Parent1County, T1.tblOnlineApplicationLine_Parent1PostCo")
            builder.Append("de, T1.tblOnlineApplicationLine_Parent1Landline1, T1.tblOnlineApplicationLine_Pa")
            builder.Append("rent1Mobile1, T1.tblOnlineApplicationLine_Parent1Email, T1.tblOnlineApplicationL")
            builder.Append("ine_DebtorIsParent1, T1.tblOnlineApplicationLine_Parent2Title, T1.tblOnlineAppli")
            builder.Append("cationLine_Parent2FirstName, T1.tblOnlineApplicationLine_Parent2LastName, T1.tbl")
            builder.Append("OnlineApplicationLine_Parent2AddressLine1, T1.tblOnlineApplicationLine_Parent2Ad")
            builder.Append("dressLine2, T1.tblOnlineApplicationLine_Parent2Town, T1.tblOnlineApplicationLine")
            builder.Append("_Parent2County, T1.tblOnlineApplicationLine_Parent2PostCode, T1.tblOnlineApplica")
            builder.Append("tionLine_Parent2Landline1, T1.tblOnlineApplicationLine_Parent2Mobile1, T1.tblOnl")
            builder.Append("ineApplicationLine_Parent2Email, T1.tblOnlineApplicationLine_ConsentDate1, T1.tb")
            builder.Append("lOnlineApplicationLine_ConsentDate2, T1.tblOnlineApplicationLine_ConsentDate3, T")
            builder.Append("1.tblOnlineApplicationLine_ConsentDate4, T1.tblOnlineApplicationLine_FSM, T1.tbl")
            builder.Append("OnlineApplicationLine_LAC, T1.tblOnlineApplicationLine_SEN, T1.tblOnlineApplicat")
            ' SEN and hasSEN are separate arguments with PupilMiddleName between them. Because
            ' binding is positional, moving either one, even to sit next to the other, shifts
            ' every later argument by one slot.
            builder.Append("ionLine_PupilMiddleName, T1.tblOnlineApplicationLine_hasSEN, T1.tblOnlineApplica")
            builder.Append("tionLine_Disability, T1.tblOnlineApplicationLine_HireRequired, T1.tblOnlineAppli")
            builder.Append("cationLine_GroupNotes, T1.tblOnlineApplicationLine_EventScheduleID, T1.tblOnline")
            builder.Append("ApplicationLine_PupilMedicalNotes, T1.tblOnlineApplicationLine_EventInterestSour")
            builder.Append("ceID, T1.tblOnlineApplicationLine_OtherEventInterestSource, T1.tblOnlineApplicat")
            ' The parenthesis closes the constructor's argument list. "FROM (" then opens the
            ' derived table that receives the alias T1 at the very end of the text, and every
            ' T1-prefixed name above resolves against that table.
            builder.Append("ionLine_Assessment, T1.tblOnlineApplicationLine_PupilSchool)" & vbCrLf & "    FROM (" & vbCrLf & "      ")
            ' Each property of source entity T is renamed with the tblOnlineApplicationLine_
            ' prefix. For example, T.Cost AS tblOnlineApplicationLine_Cost here is read back as
            ' T1.tblOnlineApplicationLine_Cost in the constructor. Renaming a column therefore
            ' means changing the source property, its alias and the constructor reference
            ' together.
            builder.Append("  SELECT " & vbCrLf & "            T.OnlineApplicationLineID AS tblOnlineApplicationLine_Onl")
            builder.Append("ineApplicationLineID, " & vbCrLf & "            T.OnlineApplicationID AS tblOnlineApplicatio")
            builder.Append("nLine_OnlineApplicationID, " & vbCrLf & "            T.Parent1RelationshipType AS tblOnlineA")
            builder.Append("pplicationLine_Parent1RelationshipType, " & vbCrLf & "            T.Parent2RelationshipType ")
            builder.Append("AS tblOnlineApplicationLine_Parent2RelationshipType, " & vbCrLf & "            T.Activity AS")
            builder.Append(" tblOnlineApplicationLine_Activity, " & vbCrLf & "            T.ActivityRate AS tblOnlineApp")
            builder.Append("licationLine_ActivityRate, " & vbCrLf & "            T.StartDate AS tblOnlineApplicationLine")
            builder.Append("_StartDate, " & vbCrLf & "            T.Notes AS tblOnlineApplicationLine_Notes, " & vbCrLf & "         ")
            builder.Append("   T.ProspectusActivity AS tblOnlineApplicationLine_ProspectusActivity, " & vbCrLf & "      ")
            builder.Append("      T.Cost AS tblOnlineApplicationLine_Cost, " & vbCrLf & "            T.RemissionAmt AS t")
            builder.Append("blOnlineApplicationLine_RemissionAmt, " & vbCrLf & "            T.VenueContactID AS tblOnlin")
            builder.Append("eApplicationLine_VenueContactID, " & vbCrLf & "            T.Remission AS tblOnlineApplicati")
            ' This fragment ends with vbCr and the next one starts with vbLf. Concatenated, they
            ' form a single CRLF, the same separator used everywhere else, so the split affects
            ' only how the text is chunked, not the query.
            builder.Append("onLine_Remission, " & vbCrLf & "            T.Subject AS tblOnlineApplicationLine_Subject, " & vbCr)
            builder.Append(vbLf & "            T.BillingType AS tblOnlineApplicationLine_BillingType, " & vbCrLf & "          ")
            builder.Append("  T.PupilID AS tblOnlineApplicationLine_PupilID, " & vbCrLf & "            T.PupilIsDebtor A")
            builder.Append("S tblOnlineApplicationLine_PupilIsDebtor, " & vbCrLf & "            T.PupilTitle AS tblOnlin")
            builder.Append("eApplicationLine_PupilTitle, " & vbCrLf & "            T.PupilFirstName AS tblOnlineApplicat")
            builder.Append("ionLine_PupilFirstName, " & vbCrLf & "            T.PupilLastName AS tblOnlineApplicationLin")
            builder.Append("e_PupilLastName, " & vbCrLf & "            T.PupilDOB AS tblOnlineApplicationLine_PupilDOB, ")
            builder.Append(vbCrLf & "            T.PupilAddressLine1 AS tblOnlineApplicationLine_PupilAddressLine1,")
            builder.Append(" " & vbCrLf & "            T.PupilAddressLine2 AS tblOnlineApplicationLine_PupilAddressLine2")
            builder.Append(", " & vbCrLf & "            T.PupilTown AS tblOnlineApplicationLine_PupilTown, " & vbCrLf & "           ")
            builder.Append(" T.PupilCounty AS tblOnlineApplicationLine_PupilCounty, " & vbCrLf & "            T.PupilPos")
            builder.Append("tCode AS tblOnlineApplicationLine_PupilPostCode, " & vbCrLf & "            T.PupilEthnicGrou")
            builder.Append("p AS tblOnlineApplicationLine_PupilEthnicGroup, " & vbCrLf & "            T.PupilFunding AS ")
            builder.Append("tblOnlineApplicationLine_PupilFunding, " & vbCrLf & "            T.PupilAdult AS tblOnlineAp")
            builder.Append("plicationLine_PupilAdult, " & vbCrLf & "            T.PupilGender AS tblOnlineApplicationLin")
            builder.Append("e_PupilGender, " & vbCrLf & "            T.PupilEmergencyContactNo AS tblOnlineApplicationLi")
            builder.Append("ne_PupilEmergencyContactNo, " & vbCrLf & "            T.PupilEmail AS tblOnlineApplicationLi")
            builder.Append("ne_PupilEmail, " & vbCrLf & "            T.PupilMobile AS tblOnlineApplicationLine_PupilMobi")
            builder.Append("le, " & vbCrLf & "            T.PupilLandline AS tblOnlineApplicationLine_PupilLandline, " & vbCrLf & " ")
            ' The Parent1 and Parent2 groups list the same kinds of fields in the same order in
            ' both the inner SELECT and the constructor. They still occupy distinct positions, so
            ' each group's entries must stay in their own slots.
            builder.Append("           T.Parent1Title AS tblOnlineApplicationLine_Parent1Title, " & vbCrLf & "          ")
            builder.Append("  T.Parent1FirstName AS tblOnlineApplicationLine_Parent1FirstName, " & vbCrLf & "           ")
            builder.Append(" T.Parent1LastName AS tblOnlineApplicationLine_Parent1LastName, " & vbCrLf & "            T.")
            builder.Append("Parent1AddressLine1 AS tblOnlineApplicationLine_Parent1AddressLine1, " & vbCrLf & "         ")
            builder.Append("   T.Parent1AddressLine2 AS tblOnlineApplicationLine_Parent1AddressLine2, " & vbCrLf & "    ")
            builder.Append("        T.Parent1Town AS tblOnlineApplicationLine_Parent1Town, " & vbCrLf & "            T.P")
            builder.Append("arent1County AS tblOnlineApplicationLine_Parent1County, " & vbCrLf & "            T.Parent1P")
            builder.Append("ostCode AS tblOnlineApplicationLine_Parent1PostCode, " & vbCrLf & "            T.Parent1Land")
            builder.Append("line1 AS tblOnlineApplicationLine_Parent1Landline1, " & vbCrLf & "            T.Parent1Mobil")
            builder.Append("e1 AS tblOnlineApplicationLine_Parent1Mobile1, " & vbCrLf & "            T.Parent1Email AS t")
            builder.Append("blOnlineApplicationLine_Parent1Email, " & vbCrLf & "            T.DebtorIsParent1 AS tblOnli")
            builder.Append("neApplicationLine_DebtorIsParent1, " & vbCrLf & "            T.Parent2Title AS tblOnlineAppl")
            builder.Append("icationLine_Parent2Title, " & vbCrLf & "            T.Parent2FirstName AS tblOnlineApplicati")
            builder.Append("onLine_Parent2FirstName, " & vbCrLf & "            T.Parent2LastName AS tblOnlineApplication")
            builder.Append("Line_Parent2LastName, " & vbCrLf & "            T.Parent2AddressLine1 AS tblOnlineApplicatio")
            builder.Append("nLine_Parent2AddressLine1, " & vbCrLf & "            T.Parent2AddressLine2 AS tblOnlineAppli")
            builder.Append("cationLine_Parent2AddressLine2, " & vbCrLf & "            T.Parent2Town AS tblOnlineApplicat")
            builder.Append("ionLine_Parent2Town, " & vbCrLf & "            T.Parent2County AS tblOnlineApplicationLine_P")
            builder.Append("arent2County, " & vbCrLf & "            T.Parent2PostCode AS tblOnlineApplicationLine_Parent")
            builder.Append("2PostCode, " & vbCrLf & "            T.Parent2Landline1 AS tblOnlineApplicationLine_Parent2L")
            builder.Append("andline1, " & vbCrLf & "            T.Parent2Mobile1 AS tblOnlineApplicationLine_Parent2Mobi")
            builder.Append("le1, " & vbCrLf & "            T.Parent2Email AS tblOnlineApplicationLine_Parent2Email, " & vbCrLf & "  ")
            builder.Append("          T.ConsentDate1 AS tblOnlineApplicationLine_ConsentDate1, " & vbCrLf & "           ")
            builder.Append(" T.ConsentDate2 AS tblOnlineApplicationLine_ConsentDate2, " & vbCrLf & "            T.Consen")
            builder.Append("tDate3 AS tblOnlineApplicationLine_ConsentDate3, " & vbCrLf & "            T.ConsentDate4 AS")
            builder.Append(" tblOnlineApplicationLine_ConsentDate4, " & vbCrLf & "            T.FSM AS tblOnlineApplicat")
            builder.Append("ionLine_FSM, " & vbCrLf & "            T.LAC AS tblOnlineApplicationLine_LAC, " & vbCrLf & "            ")
            builder.Append("T.SEN AS tblOnlineApplicationLine_SEN, " & vbCrLf & "            T.PupilMiddleName AS tblOnl")
            builder.Append("ineApplicationLine_PupilMiddleName, " & vbCrLf & "            T.hasSEN AS tblOnlineApplicati")
            builder.Append("onLine_hasSEN, " & vbCrLf & "            T.Disability AS tblOnlineApplicationLine_Disability")
            builder.Append(", " & vbCrLf & "            T.HireRequired AS tblOnlineApplicationLine_HireRequired, " & vbCrLf & "     ")
            builder.Append("       T.GroupNotes AS tblOnlineApplicationLine_GroupNotes, " & vbCrLf & "            T.Even")
            builder.Append("tScheduleID AS tblOnlineApplicationLine_EventScheduleID, " & vbCrLf & "            T.PupilMe")
            builder.Append("dicalNotes AS tblOnlineApplicationLine_PupilMedicalNotes, " & vbCrLf & "            T.EventI")
            builder.Append("nterestSourceID AS tblOnlineApplicationLine_EventInterestSourceID, " & vbCrLf & "           ")
            builder.Append(" T.OtherEventInterestSource AS tblOnlineApplicationLine_OtherEventInterestSource")
            builder.Append(", " & vbCrLf & "            T.Assessment AS tblOnlineApplicationLine_Assessment, " & vbCrLf & "         ")
            ' The constant True AS _from0 column is added to every T1 row. The outer constructor
            ' passes only the tblOnlineApplicationLine_ aliases, so the store row is built from
            ' those columns alone.
            builder.Append("   T.PupilSchool AS tblOnlineApplicationLine_PupilSchool, " & vbCrLf & "            True AS ")
            ' Entities.tblOnlineApplicationLines is the conceptual set the rows come from. "AS T"
            ' names its element for the inner SELECT, and ") AS T1" closes the derived table that
            ' the constructor reads.
            builder.Append("_from0" & vbCrLf & "        FROM Entities.tblOnlineApplicationLines AS T" & vbCrLf & "    ) AS T1")
            ' The key names the extent this view populates, as container.set. It differs from the
            ' FROM source in both container (ModelsStoreContainer versus Entities) and the
            ' trailing s, so copying the source name into the key would bind the text to the wrong
            ' extent.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblOnlineApplicationLine", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the debtor billing adjustment view. It has the same structure as the method
        ''' above: an inner aliasing SELECT over Entities.tblDebtorBillingAdjustments, wrapped in a
        ''' positional constructor for the store type of the same name.
        ''' </summary>
        Private Function GetView228() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The smaller capacity of 2068 reflects this view's shorter text. As before, it is
            ' only an initial size, and the builder grows past it when needed.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2068)
            ' The line comment must end at the vbCrLf before the constructor. "[Models.S" joins
            ' "tore.tblDebtorBillingAdjustment]" on the next line to form the store type name.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblDebtorBillingAdjustment" & vbCrLf & "        [Models.S")
            ' The first argument repeats the entity name because the property itself is called
            ' DebtorBillingAdjustment. Its alias is
            ' tblDebtorBillingAdjustment_DebtorBillingAdjustment, built from the same
            ' prefix-plus-property rule as every other column.
            builder.Append("tore.tblDebtorBillingAdjustment](T1.tblDebtorBillingAdjustment_DebtorBillingAdju")
            builder.Append("stment, T1.tblDebtorBillingAdjustment_AdjDate, T1.tblDebtorBillingAdjustment_Adj")
            builder.Append("ustmentDsc, T1.tblDebtorBillingAdjustment_AdjustmentAmt, T1.tblDebtorBillingAdju")
            builder.Append("stment_Status, T1.tblDebtorBillingAdjustment_Debtor, T1.tblDebtorBillingAdjustme")
            builder.Append("nt_BillingPeriod, T1.tblDebtorBillingAdjustment_ActivityRate, T1.tblDebtorBillin")
            builder.Append("gAdjustment_Quantity, T1.tblDebtorBillingAdjustment_Duration, T1.tblDebtorBillin")
            builder.Append("gAdjustment_NoOfSessions, T1.tblDebtorBillingAdjustment_InvoiceTransID, T1.tblDe")
            builder.Append("btorBillingAdjustment_Funding, T1.tblDebtorBillingAdjustment_LedgerCodeID, T1.tb")
            builder.Append("lDebtorBillingAdjustment_Department, T1.tblDebtorBillingAdjustment_AdjustmentTyp")
            ' One fragment closes the constructor list, opens the derived table and starts the
            ' inner SELECT. Any edit here must keep the ")" that ends the argument list ahead of
            ' "FROM (".
            builder.Append("e)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.DebtorBillingAdjustment AS tblDeb")
            builder.Append("torBillingAdjustment_DebtorBillingAdjustment, " & vbCrLf & "            T.AdjDate AS tblDebt")
            builder.Append("orBillingAdjustment_AdjDate, " & vbCrLf & "            T.AdjustmentDsc AS tblDebtorBillingAd")
            builder.Append("justment_AdjustmentDsc, " & vbCrLf & "            T.AdjustmentAmt AS tblDebtorBillingAdjustm")
            builder.Append("ent_AdjustmentAmt, " & vbCrLf & "            T.Status AS tblDebtorBillingAdjustment_Status, ")
            builder.Append(vbCrLf & "            T.Debtor AS tblDebtorBillingAdjustment_Debtor, " & vbCrLf & "            T.Bil")
            builder.Append("lingPeriod AS tblDebtorBillingAdjustment_BillingPeriod, " & vbCrLf & "            T.Activity")
            builder.Append("Rate AS tblDebtorBillingAdjustment_ActivityRate, " & vbCrLf & "            T.Quantity AS tbl")
            builder.Append("DebtorBillingAdjustment_Quantity, " & vbCrLf & "            T.Duration AS tblDebtorBillingAd")
            builder.Append("justment_Duration, " & vbCrLf & "            T.NoOfSessions AS tblDebtorBillingAdjustment_No")
            builder.Append("OfSessions, " & vbCrLf & "            T.InvoiceTransID AS tblDebtorBillingAdjustment_Invoice")
            builder.Append("TransID, " & vbCrLf & "            T.Funding AS tblDebtorBillingAdjustment_Funding, " & vbCrLf & "      ")
            builder.Append("      T.LedgerCodeID AS tblDebtorBillingAdjustment_LedgerCodeID, " & vbCrLf & "            T")
            builder.Append(".Department AS tblDebtorBillingAdjustment_Department, " & vbCrLf & "            T.Adjustment")
            ' The vbCr at the end of this fragment and the vbLf at the start of the next combine
            ' into one CRLF. _from0 is again a constant column that the constructor does not read.
            builder.Append("Type AS tblDebtorBillingAdjustment_AdjustmentType, " & vbCrLf & "            True AS _from0" & vbCr)
            ' No filter is applied to Entities.tblDebtorBillingAdjustments, so every adjustment
            ' entity maps to one store row. Values such as AdjustmentAmt and Quantity pass through
            ' without any arithmetic.
            builder.Append(vbLf & "        FROM Entities.tblDebtorBillingAdjustments AS T" & vbCrLf & "    ) AS T1")
            ' Pairs the finished text with the ModelsStoreContainer.tblDebtorBillingAdjustment
            ' extent name, following the same container and singular-name pattern as the other two
            ' keys.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDebtorBillingAdjustment", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the portal parameter view over Entities.tblParameterPortals, using the same
        ''' inner-alias and outer-constructor layout as the other two methods.
        ''' </summary>
        Private Function GetView229() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The capacity of 7741 is a sizing hint for this view's text and does not limit it.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(7741)
            ' Here the type name splits as "[Models.Store.tbl" and "ParameterPortal]". Only the
            ' joined string matters, so a fragment can be re-split anywhere as long as the
            ' concatenation is unchanged.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing tblParameterPortal" & vbCrLf & "        [Models.Store.tbl")
            ' Arguments start with T1.tblParameterPortal_ID and must follow the store type's
            ' property order. Inserting a new property anywhere but its matching slot would shift
            ' the values of all the properties after it.
            builder.Append("ParameterPortal](T1.tblParameterPortal_ID, T1.tblParameterPortal_HeaderLogo, T1.")
            builder.Append("tblParameterPortal_FooterLogo, T1.tblParameterPortal_OnlineTheme, T1.tblParamete")
            builder.Append("rPortal_LastSuccessfulSync, T1.tblParameterPortal_LastSyncStart, T1.tblParameter")
            builder.Append("Portal_ReturnURL, T1.tblParameterPortal_OfferDirectDebit, T1.tblParameterPortal_")
            builder.Append("HelpURL, T1.tblParameterPortal_DirectDebitFormURL, T1.tblParameterPortal_Title, ")
            builder.Append("T1.tblParameterPortal_RegistrationIntroText, T1.tblParameterPortal_ApplicationIn")
            builder.Append("troText, T1.tblParameterPortal_PrivacyText, T1.tblParameterPortal_PaymentText, T")
            builder.Append("1.tblParameterPortal_TermsandConditionsURL, T1.tblParameterPortal_RequestEthnici")
            builder.Append("ty, T1.tblParameterPortal_RequestEmergencyContactNo, T1.tblParameterPortal_Offer")
            builder.Append("AdultTuition, T1.tblParameterPortal_ActivityNotesText, T1.tblParameterPortal_Fir")
            builder.Append("stNameLabelText, T1.tblParameterPortal_AddressLine1HelpText, T1.tblParameterPort")
            builder.Append("al_ProvisionType, T1.tblParameterPortal_RequestRemissionInfo, T1.tblParameterPor")
            builder.Append("tal_CanAddPupils, T1.tblParameterPortal_CanChangeSessionDuration, T1.tblParamete")
            builder.Append("rPortal_ShowStartASAP, T1.tblParameterPortal_ShowStartNextTerm, T1.tblParameterP")
            builder.Append("ortal_SyncPupilMedicalAndDietaryNotes, T1.tblParameterPortal_SyncPupilContactDet")
            builder.Append("ail, T1.tblParameterPortal_PupilReportsRequireAuthorisation, T1.tblParameterPort")
            builder.Append("al_ShowPaidIndicatorOnRegister, T1.tblParameterPortal_RequestConsentInfo, T1.tbl")
            builder.Append("ParameterPortal_DisplayTown, T1.tblParameterPortal_ShowStartNextHalfTerm, T1.tbl")
            ' MinAge and MaxAge are copied as they stand. The view applies no range check and no
            ' ordering check between the two values.
            builder.Append("ParameterPortal_MinAge, T1.tblParameterPortal_MaxAge, T1.tblParameterPortal_Requ")
            builder.Append("estFSM, T1.tblParameterPortal_RequestLAC, T1.tblParameterPortal_RequestSEN, T1.t")
            builder.Append("blParameterPortal_ShowMonetaryValues, T1.tblParameterPortal_ShowParent2Details, ")
            builder.Append("T1.tblParameterPortal_DisplaySENTickbox, T1.tblParameterPortal_RequestDisability")
            builder.Append(", T1.tblParameterPortal_SchoolDsc, T1.tblParameterPortal_CentreDsc, T1.tblParame")
            builder.Append("terPortal_GroupDsc, T1.tblParameterPortal_PayerRegistrationText, T1.tblParameter")
            builder.Append("Portal_PupilText, T1.tblParameterPortal_ParentText, T1.tblParameterPortal_Welcom")
            builder.Append("eText, T1.tblParameterPortal_PupilDsc, T1.tblParameterPortal_IncludeBusinessAddr")
            builder.Append("essOnEmails, T1.tblParameterPortal_IncludeBusinessTelNoOnEmails, T1.tblParameter")
            builder.Append("Portal_IncludeBusinessEmailOnEmails, T1.tblParameterPortal_IncludeAdultPupils, T")
            builder.Append("1.tblParameterPortal_VenueText, T1.tblParameterPortal_CanAddPupilsFromWaitingLis")
            builder.Append("t, T1.tblParameterPortal_PrivacyCheckedByDefault, T1.tblParameterPortal_RequestA")
            builder.Append("ssessmentInformation, T1.tblParameterPortal_ShowAssessmentOnManagersReports, T1.")
            builder.Append("tblParameterPortal_DDMandatory, T1.tblParameterPortal_CheckoutText, T1.tblParame")
            builder.Append("terPortal_RequestPupilSchool, T1.tblParameterPortal_ShowOutstandingInvoices, T1.")
            ' Closes the constructor list and opens the inner SELECT whose aliases it references.
            ' Every argument above must have a matching "AS tblParameterPortal_..." alias below,
            ' or the name would not resolve against T1.
            builder.Append("tblParameterPortal_ConvertToProperCase)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "          ")
            ' T.ID AS tblParameterPortal_ID is the inner half of the first constructor argument.
            ' The same property-to-alias rule applies down through ConvertToProperCase.
            builder.Append("  T.ID AS tblParameterPortal_ID, " & vbCrLf & "            T.HeaderLogo AS tblParameterPorta")
            builder.Append("l_HeaderLogo, " & vbCrLf & "            T.FooterLogo AS tblParameterPortal_FooterLogo, " & vbCrLf & "   ")
            builder.Append("         T.OnlineTheme AS tblParameterPortal_OnlineTheme, " & vbCrLf & "            T.LastSu")
            builder.Append("ccessfulSync AS tblParameterPortal_LastSuccessfulSync, " & vbCrLf & "            T.LastSyncS")
            builder.Append("tart AS tblParameterPortal_LastSyncStart, " & vbCrLf & "            T.ReturnURL AS tblParame")
            builder.Append("terPortal_ReturnURL, " & vbCrLf & "            T.OfferDirectDebit AS tblParameterPortal_Offe")
            builder.Append("rDirectDebit, " & vbCrLf & "            T.HelpURL AS tblParameterPortal_HelpURL, " & vbCrLf & "         ")
            builder.Append("   T.DirectDebitFormURL AS tblParameterPortal_DirectDebitFormURL, " & vbCrLf & "            ")
            builder.Append("T.Title AS tblParameterPortal_Title, " & vbCrLf & "            T.RegistrationIntroText AS tb")
            builder.Append("lParameterPortal_RegistrationIntroText, " & vbCrLf & "            T.ApplicationIntroText AS ")
            builder.Append("tblParameterPortal_ApplicationIntroText, " & vbCrLf & "            T.PrivacyText AS tblParam")
            builder.Append("eterPortal_PrivacyText, " & vbCrLf & "            T.PaymentText AS tblParameterPortal_Paymen")
            builder.Append("tText, " & vbCrLf & "            T.TermsandConditionsURL AS tblParameterPortal_TermsandCondi")
            builder.Append("tionsURL, " & vbCrLf & "            T.RequestEthnicity AS tblParameterPortal_RequestEthnicit")
            builder.Append("y, " & vbCrLf & "            T.RequestEmergencyContactNo AS tblParameterPortal_RequestEmerge")
            builder.Append("ncyContactNo, " & vbCrLf & "            T.OfferAdultTuition AS tblParameterPortal_OfferAdult")
            builder.Append("Tuition, " & vbCrLf & "            T.ActivityNotesText AS tblParameterPortal_ActivityNotesTe")
            builder.Append("xt, " & vbCrLf & "            T.FirstNameLabelText AS tblParameterPortal_FirstNameLabelText,")
            builder.Append(" " & vbCrLf & "            T.AddressLine1HelpText AS tblParameterPortal_AddressLine1HelpText")
            builder.Append(", " & vbCrLf & "            T.ProvisionType AS tblParameterPortal_ProvisionType, " & vbCrLf & "         ")
            builder.Append("   T.RequestRemissionInfo AS tblParameterPortal_RequestRemissionInfo, " & vbCrLf & "        ")
            builder.Append("    T.CanAddPupils AS tblParameterPortal_CanAddPupils, " & vbCrLf & "            T.CanChange")
            builder.Append("SessionDuration AS tblParameterPortal_CanChangeSessionDuration, " & vbCrLf & "            T.")
            builder.Append("ShowStartASAP AS tblParameterPortal_ShowStartASAP, " & vbCrLf & "            T.ShowStartNext")
            builder.Append("Term AS tblParameterPortal_ShowStartNextTerm, " & vbCrLf & "            T.SyncPupilMedicalAn")
            builder.Append("dDietaryNotes AS tblParameterPortal_SyncPupilMedicalAndDietaryNotes, " & vbCrLf & "         ")
            builder.Append("   T.SyncPupilContactDetail AS tblParameterPortal_SyncPupilContactDetail, " & vbCrLf & "    ")
            builder.Append("        T.PupilReportsRequireAuthorisation AS tblParameterPortal_PupilReportsReq")
            builder.Append("uireAuthorisation, " & vbCrLf & "            T.ShowPaidIndicatorOnRegister AS tblParameterPo")
            builder.Append("rtal_ShowPaidIndicatorOnRegister, " & vbCrLf & "            T.RequestConsentInfo AS tblParam")
            builder.Append("eterPortal_RequestConsentInfo, " & vbCrLf & "            T.DisplayTown AS tblParameterPortal")
            builder.Append("_DisplayTown, " & vbCrLf & "            T.ShowStartNextHalfTerm AS tblParameterPortal_ShowSt")
            builder.Append("artNextHalfTerm, " & vbCrLf & "            T.MinAge AS tblParameterPortal_MinAge, " & vbCrLf & "        ")
            builder.Append("    T.MaxAge AS tblParameterPortal_MaxAge, " & vbCrLf & "            T.RequestFSM AS tblPara")
            builder.Append("meterPortal_RequestFSM, " & vbCrLf & "            T.RequestLAC AS tblParameterPortal_Request")
            builder.Append("LAC, " & vbCrLf & "            T.RequestSEN AS tblParameterPortal_RequestSEN, " & vbCrLf & "            ")
            builder.Append("T.ShowMonetaryValues AS tblParameterPortal_ShowMonetaryValues, " & vbCrLf & "            T.S")
            builder.Append("howParent2Details AS tblParameterPortal_ShowParent2Details, " & vbCrLf & "            T.Disp")
            builder.Append("laySENTickbox AS tblParameterPortal_DisplaySENTickbox, " & vbCrLf & "            T.RequestDi")
            builder.Append("sability AS tblParameterPortal_RequestDisability, " & vbCrLf & "            T.SchoolDsc AS t")
            builder.Append("blParameterPortal_SchoolDsc, " & vbCrLf & "            T.CentreDsc AS tblParameterPortal_Cen")
            builder.Append("treDsc, " & vbCrLf & "            T.GroupDsc AS tblParameterPortal_GroupDsc, " & vbCrLf & "            T")
            builder.Append(".PayerRegistrationText AS tblParameterPortal_PayerRegistrationText, " & vbCrLf & "          ")
            builder.Append("  T.PupilText AS tblParameterPortal_PupilText, " & vbCrLf & "            T.ParentText AS tbl")
            builder.Append("ParameterPortal_ParentText, " & vbCrLf & "            T.WelcomeText AS tblParameterPortal_We")
            builder.Append("lcomeText, " & vbCrLf & "            T.PupilDsc AS tblParameterPortal_PupilDsc, " & vbCrLf & "          ")
            builder.Append("  T.IncludeBusinessAddressOnEmails AS tblParameterPortal_IncludeBusinessAddressO")
            builder.Append("nEmails, " & vbCrLf & "            T.IncludeBusinessTelNoOnEmails AS tblParameterPortal_Incl")
            builder.Append("udeBusinessTelNoOnEmails, " & vbCrLf & "            T.IncludeBusinessEmailOnEmails AS tblPar")
            builder.Append("ameterPortal_IncludeBusinessEmailOnEmails, " & vbCrLf & "            T.IncludeAdultPupils AS")
            builder.Append(" tblParameterPortal_IncludeAdultPupils, " & vbCrLf & "            T.VenueText AS tblParamete")
            builder.Append("rPortal_VenueText, " & vbCrLf & "            T.CanAddPupilsFromWaitingList AS tblParameterPo")
            builder.Append("rtal_CanAddPupilsFromWaitingList, " & vbCrLf & "            T.PrivacyCheckedByDefault AS tbl")
            builder.Append("ParameterPortal_PrivacyCheckedByDefault, " & vbCrLf & "            T.RequestAssessmentInform")
            builder.Append("ation AS tblParameterPortal_RequestAssessmentInformation, " & vbCrLf & "            T.ShowAs")
            builder.Append("sessmentOnManagersReports AS tblParameterPortal_ShowAssessmentOnManagersReports,")
            builder.Append(" " & vbCrLf & "            T.DDMandatory AS tblParameterPortal_DDMandatory, " & vbCrLf & "            T.")
            builder.Append("CheckoutText AS tblParameterPortal_CheckoutText, " & vbCrLf & "            T.RequestPupilSch")
            builder.Append("ool AS tblParameterPortal_RequestPupilSchool, " & vbCrLf & "            T.ShowOutstandingInv")
            builder.Append("oices AS tblParameterPortal_ShowOutstandingInvoices, " & vbCrLf & "            T.ConvertToPr")
            ' Unlike the earlier methods, this fragment ends right after _from0, and the next one
            ' begins with a whole vbCrLf rather than a split vbCr and vbLf. The resulting line
            ' break is the same.
            builder.Append("operCase AS tblParameterPortal_ConvertToProperCase, " & vbCrLf & "            True AS _from0")
            ' With no WHERE clause, every entity in Entities.tblParameterPortals becomes one store
            ' row, whether the set holds one row or many.
            builder.Append(vbCrLf & "        FROM Entities.tblParameterPortals AS T" & vbCrLf & "    ) AS T1")
            ' Returns the view keyed by ModelsStoreContainer.tblParameterPortal. The builder is
            ' local to this call, so each call produces a new string.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblParameterPortal", builder.ToString)
        End Function
    End Class
End Namespace
