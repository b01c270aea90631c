' Supplies Entity SQL view definitions that tell the Entity Framework how to rebuild rows of each
' store table from the matching conceptual entity set, with one private function per table. Each
' function pairs a store entity set name, as the key, with query text, as the value, and returns
' that pair. None of them reads or changes any field, so they can be called in any order and any
' number of times. Every query has the same two-level shape: an inner SELECT aliases each column
' of the conceptual set with a table prefix, and an outer SELECT VALUE passes those aliases, in
' order, to the store type's constructor. Most queries are one concatenated literal, while the
' four widest tables build their text from short fragments in a StringBuilder.
Imports System.Data.Mapping
Imports System.Text

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Builds the view for the tblGovApptPosition store set. The query reads
        ''' Entities.tblGovApptPositions and yields Models.Store.tblGovApptPosition instances with
        ''' five columns. It has no WHERE clause, so every entity maps to exactly one row, and an
        ''' empty set yields no rows.
        ''' </summary>
        Private Function GetView201() As KeyValuePair(Of String, String)
            ' KeyValuePair is a structure, so result starts as a default pair whose key and value
            ' are Nothing. It is assigned once below before it is returned.
            Dim result As KeyValuePair(Of String, String)
            ' The key has the form container.entitySet and uses the singular store set name, while
            ' the query reads the plural conceptual set, so a rename on either side must be made
            ' in the matching half of the pair. The leading vbCrLf only adds whitespace before
            ' SELECT. The "--" begins an Entity SQL comment that runs to the end of its line, so
            ' the vbCrLf after "Constructing tblGovApptPosition" keeps the type constructor on the
            ' next line from being commented out.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovApptPosition", vbCrLf &
                "    SELECT VALUE -- Constructing tblGovApptPosition" & vbCrLf &
                "        [Models.Store.tblGovApptPosition](T1.tblGovApptPosition_GovApptPositionID, T1.tblGovApptPosition_GovAppointmentID, T1.tblGovApptPosition_GovPositionID, T1.tblGovApptPosition_StartDate, T1.tblGovApptPosition_EndDate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.GovApptPositionID AS tblGovApptPosition_GovApptPositionID, " & vbCrLf &
                "            T.GovAppointmentID AS tblGovApptPosition_GovAppointmentID, " & vbCrLf &
                "            T.GovPositionID AS tblGovApptPosition_GovPositionID, " & vbCrLf &
                "            T.StartDate AS tblGovApptPosition_StartDate, " & vbCrLf &
                "            T.EndDate AS tblGovApptPosition_EndDate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblGovApptPositions AS T" & vbCrLf &
                "    ) AS T1")
            ' The function has no side effects, so repeated calls return pairs with equal keys and
            ' equal query text.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblEventDelegate store set, a thirteen-column projection of
        ''' Entities.tblEventDelegates.
        ''' </summary>
        Private Function GetView202() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The bracketed type constructor assigns its arguments by position to the properties
            ' of Models.Store.tblEventDelegate, so this list must follow that type's property
            ' order. For example, T.Payer becomes alias tblEventDelegate_Payer, which is the
            ' fourth argument, so it fills the fourth store property. Swapping it with the third
            ' argument would put Payer values into EventSchedule.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventDelegate", vbCrLf &
                "    SELECT VALUE -- Constructing tblEventDelegate" & vbCrLf &
                "        [Models.Store.tblEventDelegate](T1.tblEventDelegate_EventDelegate, T1.tblEventDelegate_ContactID, T1.tblEventDelegate_EventSchedule, T1.tblEventDelegate_Payer, T1.tblEventDelegate_EventInterestSource, T1.tblEventDelegate_OtherInterestSource, T1.tblEventDelegate_DietaryNeeds, T1.tblEventDelegate_SpecialRequirements, T1.tblEventDelegate_Status, T1.tblEventDelegate_InvoiceTransID, T1.tblEventDelegate_Charge, T1.tblEventDelegate_OnlineApplicationLineID, T1.tblEventDelegate_Attended)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.EventDelegate AS tblEventDelegate_EventDelegate, " & vbCrLf &
                "            T.ContactID AS tblEventDelegate_ContactID, " & vbCrLf &
                "            T.EventSchedule AS tblEventDelegate_EventSchedule, " & vbCrLf &
                "            T.Payer AS tblEventDelegate_Payer, " & vbCrLf &
                "            T.EventInterestSource AS tblEventDelegate_EventInterestSource, " & vbCrLf &
                "            T.OtherInterestSource AS tblEventDelegate_OtherInterestSource, " & vbCrLf &
                "            T.DietaryNeeds AS tblEventDelegate_DietaryNeeds, " & vbCrLf &
                "            T.SpecialRequirements AS tblEventDelegate_SpecialRequirements, " & vbCrLf &
                "            T.Status AS tblEventDelegate_Status, " & vbCrLf &
                "            T.InvoiceTransID AS tblEventDelegate_InvoiceTransID, " & vbCrLf &
                "            T.Charge AS tblEventDelegate_Charge, " & vbCrLf &
                "            T.OnlineApplicationLineID AS tblEventDelegate_OnlineApplicationLineID, " & vbCrLf &
                "            T.Attended AS tblEventDelegate_Attended, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblEventDelegates AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblEventGroupBooking store set, eight columns read from
        ''' Entities.tblEventGroupBookings.
        ''' </summary>
        Private Function GetView203() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Each alias is the column name with "tblEventGroupBooking_" in front, so T.NoOfPupils
            ' becomes tblEventGroupBooking_NoOfPupils, and the outer list refers to exactly those
            ' aliases. Renaming a column means changing the T.column reference, its alias and the
            ' constructor argument together; otherwise the outer SELECT names an alias that the
            ' inner SELECT no longer produces.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventGroupBooking", vbCrLf &
                "    SELECT VALUE -- Constructing tblEventGroupBooking" & vbCrLf &
                "        [Models.Store.tblEventGroupBooking](T1.tblEventGroupBooking_EventGroupBookingID, T1.tblEventGroupBooking_EventSchedule, T1.tblEventGroupBooking_SchoolID, T1.tblEventGroupBooking_ContactID, T1.tblEventGroupBooking_NoOfPupils, T1.tblEventGroupBooking_Notes, T1.tblEventGroupBooking_NoAttended, T1.tblEventGroupBooking_FSM)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.EventGroupBookingID AS tblEventGroupBooking_EventGroupBookingID, " & vbCrLf &
                "            T.EventSchedule AS tblEventGroupBooking_EventSchedule, " & vbCrLf &
                "            T.SchoolID AS tblEventGroupBooking_SchoolID, " & vbCrLf &
                "            T.ContactID AS tblEventGroupBooking_ContactID, " & vbCrLf &
                "            T.NoOfPupils AS tblEventGroupBooking_NoOfPupils, " & vbCrLf &
                "            T.Notes AS tblEventGroupBooking_Notes, " & vbCrLf &
                "            T.NoAttended AS tblEventGroupBooking_NoAttended, " & vbCrLf &
                "            T.FSM AS tblEventGroupBooking_FSM, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblEventGroupBookings AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblEventSchedule store set, twenty columns from
        ''' Entities.tblEventSchedules. Because the text is long, it is appended in pieces to a
        ''' StringBuilder instead of being one literal.
        ''' </summary>
        Private Function GetView204() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The constructor argument is only the builder's initial capacity. If the appended
            ' text grows past it, the builder expands, so editing the query does not require
            ' changing this number for the result to be correct.
            Dim cmdText As StringBuilder = New StringBuilder(2097)
            ' The vbCrLf after "Constructing tblEventSchedule" ends the Entity SQL line comment
            ' before the type name starts. The fragment ends partway through the type name, and
            ' the next Append completes it.
            cmdText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblEventSchedule" & vbCrLf & "        [Models.Store.tblEv")
            ' The fragments cut identifiers at arbitrary points: "[Models.Store.tblEv" followed by
            ' "entSchedule]" gives [Models.Store.tblEventSchedule]. Only the concatenation in
            ' Append order matters, so an edit must keep split pieces adjacent and in sequence.
            cmdText.Append("entSchedule](T1.tblEventSchedule_EventSchedule, T1.tblEventSchedule_EventID, T1.")
            cmdText.Append("tblEventSchedule_EventMinimumNumber, T1.tblEventSchedule_EventMaximumNumber, T1.")
            cmdText.Append("tblEventSchedule_VenueID, T1.tblEventSchedule_Sessions, T1.tblEventSchedule_Sell")
            cmdText.Append("Price, T1.tblEventSchedule_VenueCostBasis, T1.tblEventSchedule_VenueCost, T1.tbl")
            cmdText.Append("EventSchedule_FoodCostBasis, T1.tblEventSchedule_FoodCost, T1.tblEventSchedule_S")
            cmdText.Append("tartDate, T1.tblEventSchedule_StartTime, T1.tblEventSchedule_FinishTime, T1.tblE")
            cmdText.Append("ventSchedule_Status, T1.tblEventSchedule_EventCancelReasonID, T1.tblEventSchedul")
            cmdText.Append("e_AdditionalChildCost, T1.tblEventSchedule_AccessSpaces, T1.tblEventSchedule_Acc")
            ' Closes the constructor argument list and opens the inner SELECT. The trailing "T."
            ' joins with "EventSchedule" in the next fragment to form T.EventSchedule.
            cmdText.Append("essCost, T1.tblEventSchedule_Notes)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.")
            cmdText.Append("EventSchedule AS tblEventSchedule_EventSchedule, " & vbCrLf & "            T.EventID AS tblE")
            cmdText.Append("ventSchedule_EventID, " & vbCrLf & "            T.EventMinimumNumber AS tblEventSchedule_Eve")
            cmdText.Append("ntMinimumNumber, " & vbCrLf & "            T.EventMaximumNumber AS tblEventSchedule_EventMax")
            cmdText.Append("imumNumber, " & vbCrLf & "            T.VenueID AS tblEventSchedule_VenueID, " & vbCrLf & "            T")
            cmdText.Append(".Sessions AS tblEventSchedule_Sessions, " & vbCrLf & "            T.SellPrice AS tblEventSch")
            cmdText.Append("edule_SellPrice, " & vbCrLf & "            T.VenueCostBasis AS tblEventSchedule_VenueCostBas")
            cmdText.Append("is, " & vbCrLf & "            T.VenueCost AS tblEventSchedule_VenueCost, " & vbCrLf & "            T.Foo")
            cmdText.Append("dCostBasis AS tblEventSchedule_FoodCostBasis, " & vbCrLf & "            T.FoodCost AS tblEve")
            ' Unlike most fragments, this one ends on a complete line break, so the next Append
            ' starts a fresh indented line.
            cmdText.Append("ntSchedule_FoodCost, " & vbCrLf & "            T.StartDate AS tblEventSchedule_StartDate, " & vbCrLf)
            cmdText.Append("            T.StartTime AS tblEventSchedule_StartTime, " & vbCrLf & "            T.FinishTim")
            cmdText.Append("e AS tblEventSchedule_FinishTime, " & vbCrLf & "            T.Status AS tblEventSchedule_Sta")
            cmdText.Append("tus, " & vbCrLf & "            T.EventCancelReasonID AS tblEventSchedule_EventCancelReasonID")
            ' This fragment ends with vbCr and the next one begins with vbLf. Together they form
            ' the same carriage-return and line-feed pair that vbCrLf gives elsewhere, so these
            ' two Appends must stay next to each other.
            cmdText.Append(", " & vbCrLf & "            T.AdditionalChildCost AS tblEventSchedule_AdditionalChildCost, " & vbCr)
            cmdText.Append(vbLf & "            T.AccessSpaces AS tblEventSchedule_AccessSpaces, " & vbCrLf & "            T.Ac")
            cmdText.Append("cessCost AS tblEventSchedule_AccessCost, " & vbCrLf & "            T.Notes AS tblEventSchedu")
            ' The FROM clause names the conceptual set Entities.tblEventSchedules, and the alias
            ' "AS T" is completed by the next fragment.
            cmdText.Append("le_Notes, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entities.tblEventSchedules ")
            ' Closing the derived table as T1 is what lets the constructor arguments at the top
            ' refer to T1 columns.
            cmdText.Append("AS T" & vbCrLf & "    ) AS T1")
            ' ToString joins all fragments into the query text, which is paired with the singular
            ' store set name as the key.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventSchedule", cmdText.ToString)
            ' Returns the assembled pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblEventScheduleTeacher store set, thirteen columns from
        ''' Entities.tblEventScheduleTeachers.
        ''' </summary>
        Private Function GetView205() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The inner SELECT also projects a constant True in every row under the name _from0.
            ' The constructor lists only the thirteen prefixed aliases, so the argument count
            ' matches the store columns, not the fourteen columns of the derived table.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblEventScheduleTeacher", vbCrLf &
                "    SELECT VALUE -- Constructing tblEventScheduleTeacher" & vbCrLf &
                "        [Models.Store.tblEventScheduleTeacher](T1.tblEventScheduleTeacher_EventScheduleTeacher, T1.tblEventScheduleTeacher_EventSchedule, T1.tblEventScheduleTeacher_TeacherID, T1.tblEventScheduleTeacher_TeacherPaymentType, T1.tblEventScheduleTeacher_PayScalePoint, T1.tblEventScheduleTeacher_AdhocPayment, T1.tblEventScheduleTeacher_PayScale, T1.tblEventScheduleTeacher_PayClaimProcessed, T1.tblEventScheduleTeacher_IsLeadTeacher, T1.tblEventScheduleTeacher_DisplayOnline, T1.tblEventScheduleTeacher_Role, T1.tblEventScheduleTeacher_Duration, T1.tblEventScheduleTeacher_TaskResult)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.EventScheduleTeacher AS tblEventScheduleTeacher_EventScheduleTeacher, " & vbCrLf &
                "            T.EventSchedule AS tblEventScheduleTeacher_EventSchedule, " & vbCrLf &
                "            T.TeacherID AS tblEventScheduleTeacher_TeacherID, " & vbCrLf &
                "            T.TeacherPaymentType AS tblEventScheduleTeacher_TeacherPaymentType, " & vbCrLf &
                "            T.PayScalePoint AS tblEventScheduleTeacher_PayScalePoint, " & vbCrLf &
                "            T.AdhocPayment AS tblEventScheduleTeacher_AdhocPayment, " & vbCrLf &
                "            T.PayScale AS tblEventScheduleTeacher_PayScale, " & vbCrLf &
                "            T.PayClaimProcessed AS tblEventScheduleTeacher_PayClaimProcessed, " & vbCrLf &
                "            T.IsLeadTeacher AS tblEventScheduleTeacher_IsLeadTeacher, " & vbCrLf &
                "            T.DisplayOnline AS tblEventScheduleTeacher_DisplayOnline, " & vbCrLf &
                "            T.Role AS tblEventScheduleTeacher_Role, " & vbCrLf &
                "            T.Duration AS tblEventScheduleTeacher_Duration, " & vbCrLf &
                "            T.TaskResult AS tblEventScheduleTeacher_TaskResult, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblEventScheduleTeachers AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblContact store set, the widest query here, with forty-three
        ''' columns from Entities.tblContacts, assembled in a StringBuilder.
        ''' </summary>
        Private Function GetView206() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            Dim cmdText As StringBuilder = New StringBuilder(3473)
            ' The line break after the comment text separates the Entity SQL comment from the
            ' [Models.Store.tblContact] constructor, and the constructor's opening parenthesis
            ' starts the next fragment.
            cmdText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblContact" & vbCrLf & "        [Models.Store.tblContact]")
            cmdText.Append("(T1.tblContact_ContactID, T1.tblContact_ParentContactID, T1.tblContact_ContactNa")
            cmdText.Append("me, T1.tblContact_Individual, T1.tblContact_Title, T1.tblContact_FirstName, T1.t")
            cmdText.Append("blContact_MiddleName, T1.tblContact_LastName, T1.tblContact_KnownAs, T1.tblConta")
            cmdText.Append("ct_Email, T1.tblContact_WebSiteURL, T1.tblContact_LandLine1, T1.tblContact_LandL")
            cmdText.Append("ine2, T1.tblContact_Mobile1, T1.tblContact_Mobile2, T1.tblContact_FaxNo, T1.tblC")
            cmdText.Append("ontact_AddressLine1, T1.tblContact_AddressLine2, T1.tblContact_Town, T1.tblConta")
            cmdText.Append("ct_County, T1.tblContact_PostCode, T1.tblContact_Country, T1.tblContact_Position")
            cmdText.Append(", T1.tblContact_CreatedDate, T1.tblContact_ContactCategory, T1.tblContact_Notes,")
            cmdText.Append(" T1.tblContact_Photo, T1.tblContact_DOB, T1.tblContact_ZendevioContactID, T1.tbl")
            cmdText.Append("Contact_BusinessType, T1.tblContact_JobRole, T1.tblContact_INVAddressLine1, T1.t")
            cmdText.Append("blContact_INVAddressLine2, T1.tblContact_INVTown, T1.tblContact_INVCounty, T1.tb")
            cmdText.Append("lContact_INVPostCode, T1.tblContact_INVCountry, T1.tblContact_INVEmail, T1.tblCo")
            cmdText.Append("ntact_INVTelNo, T1.tblContact_INVFaxNo, T1.tblContact_DBSCheck, T1.tblContact_DB")
            ' Closes the forty-three constructor arguments and opens the inner SELECT. The
            ' indentation before T.ContactID is split across this fragment and the next;
            ' whitespace length does not affect parsing, so only the order of the pieces matters.
            cmdText.Append("SCheckSubmit, T1.tblContact_DBSCheckRef)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "         ")
            cmdText.Append("   T.ContactID AS tblContact_ContactID, " & vbCrLf & "            T.ParentContactID AS tblCo")
            cmdText.Append("ntact_ParentContactID, " & vbCrLf & "            T.ContactName AS tblContact_ContactName, " & vbCrLf)
            cmdText.Append("            T.Individual AS tblContact_Individual, " & vbCrLf & "            T.Title AS tblC")
            cmdText.Append("ontact_Title, " & vbCrLf & "            T.FirstName AS tblContact_FirstName, " & vbCrLf & "            T")
            cmdText.Append(".MiddleName AS tblContact_MiddleName, " & vbCrLf & "            T.LastName AS tblContact_Las")
            cmdText.Append("tName, " & vbCrLf & "            T.KnownAs AS tblContact_KnownAs, " & vbCrLf & "            T.Email AS t")
            cmdText.Append("blContact_Email, " & vbCrLf & "            T.WebSiteURL AS tblContact_WebSiteURL, " & vbCrLf & "        ")
            cmdText.Append("    T.LandLine1 AS tblContact_LandLine1, " & vbCrLf & "            T.LandLine2 AS tblContact")
            cmdText.Append("_LandLine2, " & vbCrLf & "            T.Mobile1 AS tblContact_Mobile1, " & vbCrLf & "            T.Mobil")
            cmdText.Append("e2 AS tblContact_Mobile2, " & vbCrLf & "            T.FaxNo AS tblContact_FaxNo, " & vbCrLf & "         ")
            cmdText.Append("   T.AddressLine1 AS tblContact_AddressLine1, " & vbCrLf & "            T.AddressLine2 AS tb")
            cmdText.Append("lContact_AddressLine2, " & vbCrLf & "            T.Town AS tblContact_Town, " & vbCrLf & "            T.")
            cmdText.Append("County AS tblContact_County, " & vbCrLf & "            T.PostCode AS tblContact_PostCode, " & vbCrLf)
            cmdText.Append("            T.Country AS tblContact_Country, " & vbCrLf & "            T.Position AS tblCont")
            cmdText.Append("act_Position, " & vbCrLf & "            T.CreatedDate AS tblContact_CreatedDate, " & vbCrLf & "         ")
            cmdText.Append("   T.ContactCategory AS tblContact_ContactCategory, " & vbCrLf & "            T.Notes AS tbl")
            cmdText.Append("Contact_Notes, " & vbCrLf & "            T.Photo AS tblContact_Photo, " & vbCrLf & "            T.DOB AS")
            ' The alias tblContact_ZendevioContactID is split here and completed by "ID" at the
            ' start of the next fragment, so the two Appends must stay adjacent.
            cmdText.Append(" tblContact_DOB, " & vbCrLf & "            T.ZendevioContactID AS tblContact_ZendevioContact")
            cmdText.Append("ID, " & vbCrLf & "            T.BusinessType AS tblContact_BusinessType, " & vbCrLf & "            T.Job")
            cmdText.Append("Role AS tblContact_JobRole, " & vbCrLf & "            T.INVAddressLine1 AS tblContact_INVAdd")
            cmdText.Append("ressLine1, " & vbCrLf & "            T.INVAddressLine2 AS tblContact_INVAddressLine2, " & vbCrLf & "    ")
            cmdText.Append("        T.INVTown AS tblContact_INVTown, " & vbCrLf & "            T.INVCounty AS tblContact")
            cmdText.Append("_INVCounty, " & vbCrLf & "            T.INVPostCode AS tblContact_INVPostCode, " & vbCrLf & "           ")
            cmdText.Append(" T.INVCountry AS tblContact_INVCountry, " & vbCrLf & "            T.INVEmail AS tblContact_I")
            cmdText.Append("NVEmail, " & vbCrLf & "            T.INVTelNo AS tblContact_INVTelNo, " & vbCrLf & "            T.INVFax")
            cmdText.Append("No AS tblContact_INVFaxNo, " & vbCrLf & "            T.DBSCheck AS tblContact_DBSCheck, " & vbCrLf & "  ")
            cmdText.Append("          T.DBSCheckSubmit AS tblContact_DBSCheckSubmit, " & vbCrLf & "            T.DBSChec")
            ' The constant True column is the last one in the inner SELECT. The FROM clause is
            ' split inside "Entities" and completed by the next fragment.
            cmdText.Append("kRef AS tblContact_DBSCheckRef, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entit")
            ' Completes Entities.tblContacts and closes the derived table as T1, which the
            ' constructor arguments at the top refer to.
            cmdText.Append("ies.tblContacts AS T" & vbCrLf & "    ) AS T1")
            ' The key is the singular store set name, and the value is the joined fragment text.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblContact", cmdText.ToString)
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblGovernor store set, eleven columns from
        ''' Entities.tblGovernors.
        ''' </summary>
        Private Function GetView207() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The first argument, T1.tblGovernor_Governor, comes from T.Governor and fills the
            ' first property of Models.Store.tblGovernor. The remaining ten follow the same
            ' one-to-one positional mapping, ending with Occupation.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovernor", vbCrLf &
                "    SELECT VALUE -- Constructing tblGovernor" & vbCrLf &
                "        [Models.Store.tblGovernor](T1.tblGovernor_Governor, T1.tblGovernor_NINumber, T1.tblGovernor_RegisteredDisabled, T1.tblGovernor_DisabilityNumber, T1.tblGovernor_Impairment, T1.tblGovernor_Disability, T1.tblGovernor_EthnicGroup, T1.tblGovernor_Gender, T1.tblGovernor_WorkEmail, T1.tblGovernor_Archive, T1.tblGovernor_Occupation)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Governor AS tblGovernor_Governor, " & vbCrLf &
                "            T.NINumber AS tblGovernor_NINumber, " & vbCrLf &
                "            T.RegisteredDisabled AS tblGovernor_RegisteredDisabled, " & vbCrLf &
                "            T.DisabilityNumber AS tblGovernor_DisabilityNumber, " & vbCrLf &
                "            T.Impairment AS tblGovernor_Impairment, " & vbCrLf &
                "            T.Disability AS tblGovernor_Disability, " & vbCrLf &
                "            T.EthnicGroup AS tblGovernor_EthnicGroup, " & vbCrLf &
                "            T.Gender AS tblGovernor_Gender, " & vbCrLf &
                "            T.WorkEmail AS tblGovernor_WorkEmail, " & vbCrLf &
                "            T.Archive AS tblGovernor_Archive, " & vbCrLf &
                "            T.Occupation AS tblGovernor_Occupation, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblGovernors AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblTeacher store set, twenty-four columns from
        ''' Entities.tblTeachers, assembled in a StringBuilder.
        ''' </summary>
        Private Function GetView208() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            Dim cmdText As StringBuilder = New StringBuilder(2131)
            ' The same comment-then-line-break pattern as the other views keeps the "--" text from
            ' swallowing the type name.
            cmdText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblTeacher" & vbCrLf & "        [Models.Store.tblTeacher]")
            cmdText.Append("(T1.tblTeacher_TeacherID, T1.tblTeacher_Gender, T1.tblTeacher_DateStarted, T1.tb")
            cmdText.Append("lTeacher_DateFinished, T1.tblTeacher_NINumber, T1.tblTeacher_PayReference, T1.tb")
            cmdText.Append("lTeacher_ContractBasis, T1.tblTeacher_QualifiedTeacher, T1.tblTeacher_DfEENo, T1")
            cmdText.Append(".tblTeacher_TravelBase, T1.tblTeacher_StdPayCode, T1.tblTeacher_BackPayCode, T1.")
            cmdText.Append("tblTeacher_SickPayCode, T1.tblTeacher_ExpensesCode, T1.tblTeacher_Area, T1.tblTe")
            cmdText.Append("acher_Faculty, T1.tblTeacher_Department, T1.tblTeacher_TeacherContract, T1.tblTe")
            cmdText.Append("acher_LineManager, T1.tblTeacher_BankAccountNo, T1.tblTeacher_BankAccountSortCod")
            ' Closes the constructor with Archive as the twenty-fourth argument. The trailing vbCr
            ' pairs with the vbLf that opens the next fragment to make one line break.
            cmdText.Append("e, T1.tblTeacher_BankAccountName, T1.tblTeacher_BioText, T1.tblTeacher_Archive)" & vbCr)
            ' Completes the line break begun above and starts the inner SELECT. It again ends on
            ' vbCr, which the next fragment's vbLf completes.
            cmdText.Append(vbLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TeacherID AS tblTeacher_TeacherID, " & vbCr)
            cmdText.Append(vbLf & "            T.Gender AS tblTeacher_Gender, " & vbCrLf & "            T.DateStarted AS tblTe")
            cmdText.Append("acher_DateStarted, " & vbCrLf & "            T.DateFinished AS tblTeacher_DateFinished, " & vbCrLf & "  ")
            cmdText.Append("          T.NINumber AS tblTeacher_NINumber, " & vbCrLf & "            T.PayReference AS tbl")
            cmdText.Append("Teacher_PayReference, " & vbCrLf & "            T.ContractBasis AS tblTeacher_ContractBasis,")
            cmdText.Append(" " & vbCrLf & "            T.QualifiedTeacher AS tblTeacher_QualifiedTeacher, " & vbCrLf & "            ")
            cmdText.Append("T.DfEENo AS tblTeacher_DfEENo, " & vbCrLf & "            T.TravelBase AS tblTeacher_TravelBa")
            cmdText.Append("se, " & vbCrLf & "            T.StdPayCode AS tblTeacher_StdPayCode, " & vbCrLf & "            T.BackPay")
            cmdText.Append("Code AS tblTeacher_BackPayCode, " & vbCrLf & "            T.SickPayCode AS tblTeacher_SickPa")
            cmdText.Append("yCode, " & vbCrLf & "            T.ExpensesCode AS tblTeacher_ExpensesCode, " & vbCrLf & "            T.")
            cmdText.Append("Area AS tblTeacher_Area, " & vbCrLf & "            T.Faculty AS tblTeacher_Faculty, " & vbCrLf & "      ")
            cmdText.Append("      T.Department AS tblTeacher_Department, " & vbCrLf & "            T.TeacherContract AS ")
            cmdText.Append("tblTeacher_TeacherContract, " & vbCrLf & "            T.LineManager AS tblTeacher_LineManage")
            cmdText.Append("r, " & vbCrLf & "            T.BankAccountNo AS tblTeacher_BankAccountNo, " & vbCrLf & "            T.Ba")
            cmdText.Append("nkAccountSortCode AS tblTeacher_BankAccountSortCode, " & vbCrLf & "            T.BankAccount")
            cmdText.Append("Name AS tblTeacher_BankAccountName, " & vbCrLf & "            T.BioText AS tblTeacher_BioTex")
            cmdText.Append("t, " & vbCrLf & "            T.Archive AS tblTeacher_Archive, " & vbCrLf & "            True AS _from0" & vbCrLf)
            ' The FROM clause reads Entities.tblTeachers, and the derived table is named T1 for
            ' the constructor above.
            cmdText.Append("        FROM Entities.tblTeachers AS T" & vbCrLf & "    ) AS T1")
            ' ToString joins the fragments into the query text, keyed by the singular store set
            ' name.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacher", cmdText.ToString)
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblGovApplication store set, nine columns from
        ''' Entities.tblGovApplications.
        ''' </summary>
        Private Function GetView209() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Each of the nine constructor arguments matches one aliased column in the same
            ' position; for example, T.ReferredDate becomes tblGovApplication_ReferredDate, the
            ' sixth argument. Inserting a column in only one of the two lists would shift every
            ' later value into the wrong property.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovApplication", vbCrLf &
                "    SELECT VALUE -- Constructing tblGovApplication" & vbCrLf &
                "        [Models.Store.tblGovApplication](T1.tblGovApplication_GovApplicationID, T1.tblGovApplication_GovernorID, T1.tblGovApplication_SchoolType, T1.tblGovApplication_SchoolID, T1.tblGovApplication_ReferredToSchoolID, T1.tblGovApplication_ReferredDate, T1.tblGovApplication_ChildOfSchoolAge, T1.tblGovApplication_SupportingInformation, T1.tblGovApplication_Notes)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.GovApplicationID AS tblGovApplication_GovApplicationID, " & vbCrLf &
                "            T.GovernorID AS tblGovApplication_GovernorID, " & vbCrLf &
                "            T.SchoolType AS tblGovApplication_SchoolType, " & vbCrLf &
                "            T.SchoolID AS tblGovApplication_SchoolID, " & vbCrLf &
                "            T.ReferredToSchoolID AS tblGovApplication_ReferredToSchoolID, " & vbCrLf &
                "            T.ReferredDate AS tblGovApplication_ReferredDate, " & vbCrLf &
                "            T.ChildOfSchoolAge AS tblGovApplication_ChildOfSchoolAge, " & vbCrLf &
                "            T.SupportingInformation AS tblGovApplication_SupportingInformation, " & vbCrLf &
                "            T.Notes AS tblGovApplication_Notes, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblGovApplications AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblOfstedInspection store set, five columns from
        ''' Entities.tblOfstedInspections.
        ''' </summary>
        Private Function GetView210() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The query only renames and reorders nothing: inner columns and constructor arguments
            ' appear in the same order, so the i-th selected column becomes the i-th store
            ' property.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblOfstedInspection", vbCrLf &
                "    SELECT VALUE -- Constructing tblOfstedInspection" & vbCrLf &
                "        [Models.Store.tblOfstedInspection](T1.tblOfstedInspection_OfstedInspectionID, T1.tblOfstedInspection_SchoolID, T1.tblOfstedInspection_OfstedGrade, T1.tblOfstedInspection_OfstedInspectionDate, T1.tblOfstedInspection_Notes)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.OfstedInspectionID AS tblOfstedInspection_OfstedInspectionID, " & vbCrLf &
                "            T.SchoolID AS tblOfstedInspection_SchoolID, " & vbCrLf &
                "            T.OfstedGrade AS tblOfstedInspection_OfstedGrade, " & vbCrLf &
                "            T.OfstedInspectionDate AS tblOfstedInspection_OfstedInspectionDate, " & vbCrLf &
                "            T.Notes AS tblOfstedInspection_Notes, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblOfstedInspections AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblOfstedGrade store set, the narrowest here with three columns.
        ''' </summary>
        Private Function GetView211() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' Trace for one row: T.OfstedGradeID is aliased to tblOfstedGrade_OfstedGradeID, read
            ' back as T1.tblOfstedGrade_OfstedGradeID, and passed as the first of three
            ' constructor arguments. OfstedGradeDsc and Archive follow in positions two and three.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblOfstedGrade", vbCrLf &
                "    SELECT VALUE -- Constructing tblOfstedGrade" & vbCrLf &
                "        [Models.Store.tblOfstedGrade](T1.tblOfstedGrade_OfstedGradeID, T1.tblOfstedGrade_OfstedGradeDsc, T1.tblOfstedGrade_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.OfstedGradeID AS tblOfstedGrade_OfstedGradeID, " & vbCrLf &
                "            T.OfstedGradeDsc AS tblOfstedGrade_OfstedGradeDsc, " & vbCrLf &
                "            T.Archive AS tblOfstedGrade_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblOfstedGrades AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblCommittee store set, four columns from
        ''' Entities.tblCommittees. SchoolID comes last here, so it is the fourth constructor
        ''' argument.
        ''' </summary>
        Private Function GetView212() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The alias prefix "tblCommittee_" is the same in the inner SELECT and the outer
            ' argument list. A change to the prefix in one place would have to be repeated in the
            ' other.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblCommittee", vbCrLf &
                "    SELECT VALUE -- Constructing tblCommittee" & vbCrLf &
                "        [Models.Store.tblCommittee](T1.tblCommittee_CommitteeID, T1.tblCommittee_CommitteeDsc, T1.tblCommittee_Archive, T1.tblCommittee_SchoolID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.CommitteeID AS tblCommittee_CommitteeID, " & vbCrLf &
                "            T.CommitteeDsc AS tblCommittee_CommitteeDsc, " & vbCrLf &
                "            T.Archive AS tblCommittee_Archive, " & vbCrLf &
                "            T.SchoolID AS tblCommittee_SchoolID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblCommittees AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblGovPosComposition store set, four columns from
        ''' Entities.tblGovPosCompositions.
        ''' </summary>
        Private Function GetView213() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            ' The key ModelsStoreContainer.tblGovPosComposition must name the store set that this
            ' query produces instances for; the query's type name
            ' Models.Store.tblGovPosComposition and the key's set name are separate strings and
            ' are not checked against each other here.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGovPosComposition", vbCrLf &
                "    SELECT VALUE -- Constructing tblGovPosComposition" & vbCrLf &
                "        [Models.Store.tblGovPosComposition](T1.tblGovPosComposition_GovPosComposition, T1.tblGovPosComposition_SchoolID, T1.tblGovPosComposition_GovPosition, T1.tblGovPosComposition_NumberOfGovernors)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.GovPosComposition AS tblGovPosComposition_GovPosComposition, " & vbCrLf &
                "            T.SchoolID AS tblGovPosComposition_SchoolID, " & vbCrLf &
                "            T.GovPosition AS tblGovPosComposition_GovPosition, " & vbCrLf &
                "            T.NumberOfGovernors AS tblGovPosComposition_NumberOfGovernors, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblGovPosCompositions AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the pair exactly as built above.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the tblGroupWaitingList store set, twenty-two columns from
        ''' Entities.tblGroupWaitingLists, assembled in a StringBuilder.
        ''' </summary>
        Private Function GetView214() As KeyValuePair(Of String, String)
            Dim result As KeyValuePair(Of String, String)
            Dim cmdText As StringBuilder = New StringBuilder(2456)
            ' The fragment breaks the type name after "tb", and the next Append continues it as
            ' "lGroupWaitingList]".
            cmdText.Append(vbCrLf & "    SELECT VALUE -- Constructing tblGroupWaitingList" & vbCrLf & "        [Models.Store.tb")
            cmdText.Append("lGroupWaitingList](T1.tblGroupWaitingList_GroupWaitingListID, T1.tblGroupWaiting")
            cmdText.Append("List_PupilID, T1.tblGroupWaitingList_GroupID, T1.tblGroupWaitingList_ResourceSou")
            cmdText.Append("rce, T1.tblGroupWaitingList_ApplicationDate, T1.tblGroupWaitingList_StartDate, T")
            cmdText.Append("1.tblGroupWaitingList_Notes, T1.tblGroupWaitingList_PaymentType, T1.tblGroupWait")
            cmdText.Append("ingList_ChequeNo, T1.tblGroupWaitingList_PaymentNotes, T1.tblGroupWaitingList_Pa")
            cmdText.Append("idWithApplication, T1.tblGroupWaitingList_PayslipTransID, T1.tblGroupWaitingList")
            cmdText.Append("_PayslipLineNo, T1.tblGroupWaitingList_Debtor, T1.tblGroupWaitingList_TeacherID,")
            cmdText.Append(" T1.tblGroupWaitingList_Subject, T1.tblGroupWaitingList_Remission, T1.tblGroupWa")
            cmdText.Append("itingList_GroupMemberID, T1.tblGroupWaitingList_ActivityRate, T1.tblGroupWaiting")
            cmdText.Append("List_BillingType, T1.tblGroupWaitingList_ResourceGroup, T1.tblGroupWaitingList_O")
            ' Closes the twenty-two constructor arguments with OnlineApplicationLineID and opens
            ' the inner SELECT. "T.GroupWaiting" joins "ListID" in the next fragment.
            cmdText.Append("nlineApplicationLineID)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.GroupWaiting")
            cmdText.Append("ListID AS tblGroupWaitingList_GroupWaitingListID, " & vbCrLf & "            T.PupilID AS tbl")
            cmdText.Append("GroupWaitingList_PupilID, " & vbCrLf & "            T.GroupID AS tblGroupWaitingList_GroupID")
            cmdText.Append(", " & vbCrLf & "            T.ResourceSource AS tblGroupWaitingList_ResourceSource, " & vbCrLf & "      ")
            cmdText.Append("      T.ApplicationDate AS tblGroupWaitingList_ApplicationDate, " & vbCrLf & "            T.")
            cmdText.Append("StartDate AS tblGroupWaitingList_StartDate, " & vbCrLf & "            T.Notes AS tblGroupWai")
            cmdText.Append("tingList_Notes, " & vbCrLf & "            T.PaymentType AS tblGroupWaitingList_PaymentType, ")
            ' Some fragments begin with vbCrLf instead of ending with it; the joined text is the
            ' same either way, with one line break between columns.
            cmdText.Append(vbCrLf & "            T.ChequeNo AS tblGroupWaitingList_ChequeNo, " & vbCrLf & "            T.Paymen")
            cmdText.Append("tNotes AS tblGroupWaitingList_PaymentNotes, " & vbCrLf & "            T.PaidWithApplication ")
            cmdText.Append("AS tblGroupWaitingList_PaidWithApplication, " & vbCrLf & "            T.PayslipTransID AS tb")
            cmdText.Append("lGroupWaitingList_PayslipTransID, " & vbCrLf & "            T.PayslipLineNo AS tblGroupWaiti")
            cmdText.Append("ngList_PayslipLineNo, " & vbCrLf & "            T.Debtor AS tblGroupWaitingList_Debtor, " & vbCrLf & "  ")
            cmdText.Append("          T.TeacherID AS tblGroupWaitingList_TeacherID, " & vbCrLf & "            T.Subject ")
            cmdText.Append("AS tblGroupWaitingList_Subject, " & vbCrLf & "            T.Remission AS tblGroupWaitingList")
            ' The trailing comma and space after the GroupMemberID alias are followed by a line
            ' break at the start of the next fragment, so the column list stays comma-separated
            ' across the split.
            cmdText.Append("_Remission, " & vbCrLf & "            T.GroupMemberID AS tblGroupWaitingList_GroupMemberID, ")
            cmdText.Append(vbCrLf & "            T.ActivityRate AS tblGroupWaitingList_ActivityRate, " & vbCrLf & "            ")
            cmdText.Append("T.BillingType AS tblGroupWaitingList_BillingType, " & vbCrLf & "            T.ResourceGroup ")
            cmdText.Append("AS tblGroupWaitingList_ResourceGroup, " & vbCrLf & "            T.OnlineApplicationLineID AS")
            ' The constant True column ends the inner SELECT, and the indentation of the FROM line
            ' is split across this fragment and the next.
            cmdText.Append(" tblGroupWaitingList_OnlineApplicationLineID, " & vbCrLf & "            True AS _from0" & vbCrLf & "    ")
            ' Names the conceptual set Entities.tblGroupWaitingLists and closes the derived table
            ' as T1.
            cmdText.Append("    FROM Entities.tblGroupWaitingLists AS T" & vbCrLf & "    ) AS T1")
            ' ToString joins the fragments into the query text, keyed by the singular store set
            ' name.
            result = New KeyValuePair(Of String, String)("ModelsStoreContainer.tblGroupWaitingList", cmdText.ToString)
            ' Returns the assembled pair.
            Return result
        End Function
    End Class

End Namespace
