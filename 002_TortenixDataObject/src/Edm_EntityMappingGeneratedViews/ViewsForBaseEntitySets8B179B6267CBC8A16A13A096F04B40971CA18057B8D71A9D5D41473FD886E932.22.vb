' Supplies precomputed Entity SQL mapping views, each returned as a pair of an extent name and the
' query text for that extent. The views run in two directions: those keyed ModelsStoreContainer.*
' rebuild a store-side row type from an Entities set, and those keyed Entities.* rebuild a
' conceptual entity from a ModelsStoreContainer table or view. Each method builds its string from
' literals alone and touches no shared state, so the methods can be called in any order and any
' number of times with the same result. Every view has the same shape: an inner SELECT renames
' each source column with a type prefix, and an outer SELECT VALUE passes those aliases by
' position to the target type's constructor.
Imports System.Data.Mapping

Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits EntityViewContainer

        ''' <summary>
        ''' Builds the conceptual view for the Entities.vwGovernors set by reading the store-side
        ''' ModelsStoreContainer.vwGovernor extent and constructing a Models.vwGovernor for each
        ''' row. All 35 columns are copied straight across under prefixed aliases, with no filter,
        ''' join or computed value.
        ''' </summary>
        Private Function GetView549() As KeyValuePair(Of String, String)
            ' The capacity is only a preallocation hint for the builder. If the appended text is
            ' longer, the builder grows on its own, so editing the query does not require changing
            ' this number for correctness. A close value just avoids reallocating while the text
            ' is appended.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2829)
            ' The line break after the "-- Constructing" text matters: in Entity SQL, a double
            ' dash starts a comment that runs to the end of the line. Without that line break, the
            ' constructor call and the rest of the query would become part of the comment and the
            ' view would not parse. The Entity SQL type constructor takes its arguments by
            ' position in the order the type declares its properties. So T1.vwGovernor_NINumber
            ' fills the first declared property, T1.vwGovernor_RegisteredDisabled the second, and
            ' so on through T1.vwGovernor_Expr1. Reordering this list without matching the model
            ' would put values into the wrong properties.
            builder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwGovernors" & vbCrLf &
                "        [Models.vwGovernor](T1.vwGovernor_NINumber, T1.vwGovernor_RegisteredDisabled, T1.vwGovernor_DisabilityNumber, T1.vwGovernor_Impairment, T1.vwGovernor_Title, T1.vwGovernor_FirstName, T1.vwGovernor_MiddleName, T1.vwGovernor_LastName, T1.vwGovernor_KnownAs, T1.vwGovernor_Email, T1.vwGovernor_WebSiteURL, T1.vwGovernor_LandLine1, T1.vwGovernor_LandLine2, T1.vwGovernor_Mobile1, T1.vwGovernor_Mobile2, T1.vwGovernor_FaxNo, T1.vwGovernor_AddressLine1, T1.vwGovernor_AddressLine2, T1.vwGovernor_Town, T1.vwGovernor_County, T1.vwGovernor_PostCode, T1.vwGovernor_Country, T1.vwGovernor_Position, T1.vwGovernor_CreatedDate, T1.vwGovernor_Governor, T1.vwGovernor_WorkEmail, T1.vwGovernor_Gender, T1.vwGovernor_DOB, T1.vwGovernor_EthnicGroup, T1.vwGovernor_EthnicGroupDsc, T1.vwGovernor_Occupation, T1.vwGovernor_Archive, T1.vwGovernor_DBSCheck, T1.vwGovernor_DBSCheckSubmit, T1.vwGovernor_Expr1)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.NINumber AS vwGovernor_NINumber, " & vbCrLf &
                "            T.RegisteredDisabled AS vwGovernor_RegisteredDisabled, " & vbCrLf &
                "            T.DisabilityNumber AS vwGovernor_DisabilityNumber, " & vbCrLf &
                "            T.Impairment AS vwGovernor_Impairment, " & vbCrLf &
                "            T.Title AS vwGovernor_Title, " & vbCrLf &
                "            T.FirstName AS vwGovernor_FirstName, " & vbCrLf &
                "            T.MiddleName AS vwGovernor_MiddleName, " & vbCrLf &
                "            T.LastName AS vwGovernor_LastName, " & vbCrLf &
                "            T.KnownAs AS vwGovernor_KnownAs, " & vbCrLf &
                "            T.Email AS vwGovernor_Email, " & vbCrLf &
                "            T.WebSiteURL AS vwGovernor_WebSiteURL, " & vbCrLf &
                "            T.LandLine1 AS vwGovernor_LandLine1, " & vbCrLf &
                "            T.LandLine2 AS vwGovernor_LandLine2, " & vbCrLf &
                "            T.Mobile1 AS vwGovernor_Mobile1, " & vbCrLf &
                "            T.Mobile2 AS vwGovernor_Mobile2, " & vbCrLf &
                "            T.FaxNo AS vwGovernor_FaxNo, " & vbCrLf &
                "            T.AddressLine1 AS vwGovernor_AddressLine1, " & vbCrLf &
                "            T.AddressLine2 AS vwGovernor_AddressLine2, " & vbCrLf &
                "            T.Town AS vwGovernor_Town, " & vbCrLf &
                "            T.County AS vwGovernor_County, " & vbCrLf &
                "            T.PostCode AS vwGovernor_PostCode, " & vbCrLf &
                "            T.Country AS vwGovernor_Country, " & vbCrLf &
                "            T.Position AS vwGovernor_Position, " & vbCrLf &
                "            T.CreatedDate AS vwGovernor_CreatedDate, " & vbCrLf &
                "            T.Governor AS vwGovernor_Governor, " & vbCrLf &
                "            T.WorkEmail AS vwGovernor_WorkEmail, " & vbCrLf &
                "            T.Gender AS vwGovernor_Gender, " & vbCrLf &
                "            T.DOB AS vwGovernor_DOB, " & vbCrLf &
                "            T.EthnicGroup AS vwGovernor_EthnicGroup, " & vbCrLf &
                "            T.EthnicGroupDsc AS vwGovernor_EthnicGroupDsc, " & vbCrLf &
                "            T.Occupation AS vwGovernor_Occupation, " & vbCrLf &
                "            T.Archive AS vwGovernor_Archive, " & vbCrLf &
                "            T.DBSCheck AS vwGovernor_DBSCheck, " & vbCrLf &
                "            T.DBSCheckSubmit AS vwGovernor_DBSCheckSubmit, " & vbCrLf &
                "            T.Expr1 AS vwGovernor_Expr1, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwGovernor AS T" & vbCrLf &
                "    ) AS T1")
            ' The key is the extent this view answers for; it must match the extent named in the
            ' model exactly, including the Entities container prefix. The value is the finished
            ' query text, with the builder turned into a string once all of it has been appended.
            Return New KeyValuePair(Of String, String)("Entities.vwGovernors", builder.ToString())
        End Function

        ''' <summary>
        ''' Builds the store-side view for ModelsStoreContainer.vwGovernorAppointment, the reverse
        ''' of GetView551. It reads the conceptual Entities.vwGovernorAppointments set and
        ''' constructs a Models.Store.vwGovernorAppointment for each entity. The ten columns keep
        ''' the same names in both directions, so a column added to one view must be added to the
        ''' other in the same position to keep them symmetric.
        ''' </summary>
        Private Function GetView550() As KeyValuePair(Of String, String)
            ' Unlike the builder-based methods, this view is returned as a single concatenated
            ' string expression. The resulting key and query text have the same form either way.
            ' Here the key comes first and the query second, but the pair still maps the extent
            ' name to its view. The ten constructor arguments fill the store type's properties by
            ' position, starting with GovernorID and ending with GovAppointment.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwGovernorAppointment", vbCrLf &
                "    SELECT VALUE -- Constructing vwGovernorAppointment" & vbCrLf &
                "        [Models.Store.vwGovernorAppointment](T1.vwGovernorAppointment_GovernorID, T1.vwGovernorAppointment_SchoolID, T1.vwGovernorAppointment_SchoolName, T1.vwGovernorAppointment_StartDate, T1.vwGovernorAppointment_EndDate, T1.vwGovernorAppointment_GovFinishReason, T1.vwGovernorAppointment_GovFinishReasonDsc, T1.vwGovernorAppointment_GovType, T1.vwGovernorAppointment_GovTypeDsc, T1.vwGovernorAppointment_GovAppointment)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.GovernorID AS vwGovernorAppointment_GovernorID, " & vbCrLf &
                "            T.SchoolID AS vwGovernorAppointment_SchoolID, " & vbCrLf &
                "            T.SchoolName AS vwGovernorAppointment_SchoolName, " & vbCrLf &
                "            T.StartDate AS vwGovernorAppointment_StartDate, " & vbCrLf &
                "            T.EndDate AS vwGovernorAppointment_EndDate, " & vbCrLf &
                "            T.GovFinishReason AS vwGovernorAppointment_GovFinishReason, " & vbCrLf &
                "            T.GovFinishReasonDsc AS vwGovernorAppointment_GovFinishReasonDsc, " & vbCrLf &
                "            T.GovType AS vwGovernorAppointment_GovType, " & vbCrLf &
                "            T.GovTypeDsc AS vwGovernorAppointment_GovTypeDsc, " & vbCrLf &
                "            T.GovAppointment AS vwGovernorAppointment_GovAppointment, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwGovernorAppointments AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the conceptual view for Entities.vwGovernorAppointments. It reads the store
        ''' extent ModelsStoreContainer.vwGovernorAppointment and constructs a
        ''' Models.vwGovernorAppointment for each row. It mirrors GetView550, with the source extent
        ''' and the constructed type swapped between store and conceptual.
        ''' </summary>
        Private Function GetView551() As KeyValuePair(Of String, String)
            ' The constructed type here is Models.vwGovernorAppointment rather than
            ' Models.Store.vwGovernorAppointment, and the FROM clause names the store container.
            ' Those two names, together with the key, are the only differences from GetView550's
            ' text. Argument order again follows the entity's declared property order, so
            ' GovernorID goes first and GovAppointment goes last.
            Return New KeyValuePair(Of String, String)("Entities.vwGovernorAppointments", vbCrLf &
                "    SELECT VALUE -- Constructing vwGovernorAppointments" & vbCrLf &
                "        [Models.vwGovernorAppointment](T1.vwGovernorAppointment_GovernorID, T1.vwGovernorAppointment_SchoolID, T1.vwGovernorAppointment_SchoolName, T1.vwGovernorAppointment_StartDate, T1.vwGovernorAppointment_EndDate, T1.vwGovernorAppointment_GovFinishReason, T1.vwGovernorAppointment_GovFinishReasonDsc, T1.vwGovernorAppointment_GovType, T1.vwGovernorAppointment_GovTypeDsc, T1.vwGovernorAppointment_GovAppointment)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.GovernorID AS vwGovernorAppointment_GovernorID, " & vbCrLf &
                "            T.SchoolID AS vwGovernorAppointment_SchoolID, " & vbCrLf &
                "            T.SchoolName AS vwGovernorAppointment_SchoolName, " & vbCrLf &
                "            T.StartDate AS vwGovernorAppointment_StartDate, " & vbCrLf &
                "            T.EndDate AS vwGovernorAppointment_EndDate, " & vbCrLf &
                "            T.GovFinishReason AS vwGovernorAppointment_GovFinishReason, " & vbCrLf &
                "            T.GovFinishReasonDsc AS vwGovernorAppointment_GovFinishReasonDsc, " & vbCrLf &
                "            T.GovType AS vwGovernorAppointment_GovType, " & vbCrLf &
                "            T.GovTypeDsc AS vwGovernorAppointment_GovTypeDsc, " & vbCrLf &
                "            T.GovAppointment AS vwGovernorAppointment_GovAppointment, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwGovernorAppointment AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the store-side view for ModelsStoreContainer.vwGroup from the conceptual
        ''' Entities.vwGroups set. Its 31 columns, from Chargeable to Archive, keep their names
        ''' unchanged, and each is prefixed with vwGroup_ in the inner SELECT. GetView553 is the
        ''' matching view in the other direction.
        ''' </summary>
        Private Function GetView552() As KeyValuePair(Of String, String)
            ' As with the other builders, this capacity only sets the initial buffer size. Text
            ' longer than this still appends correctly because the builder expands as needed.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2423)
            ' The inner SELECT aliases each column as vwGroup_<name>, and the outer SELECT VALUE
            ' passes those aliases to Models.Store.vwGroup by position. For example, T.Chargeable
            ' becomes vwGroup_Chargeable, which is the first constructor argument, so it fills the
            ' first declared property of the store type. The column list and the argument list
            ' must stay in step with that declared order.
            builder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwGroup" & vbCrLf &
                "        [Models.Store.vwGroup](T1.vwGroup_Chargeable, T1.vwGroup_GAEnabled, T1.vwGroup_BillingTypeDsc, T1.vwGroup_FundingDsc, T1.vwGroup_AreaDsc, T1.vwGroup_DepartmentDsc, T1.vwGroup_Department, T1.vwGroup_Area, T1.vwGroup_Funding, T1.vwGroup_DefaultActivityRate, T1.vwGroup_GroupId, T1.vwGroup_Genre, T1.vwGroup_BillingType, T1.vwGroup_VATCode, T1.vwGroup_LedgerCodeID, T1.vwGroup_TeacherID, T1.vwGroup_ContactName, T1.vwGroup_TeacherTitle, T1.vwGroup_TeacherFirstName, T1.vwGroup_TeacherLastName, T1.vwGroup_TeacherEmail, T1.vwGroup_TeacherMobile, T1.vwGroup_LandLine1, T1.vwGroup_AddressLine1, T1.vwGroup_AddressLine2, T1.vwGroup_Town, T1.vwGroup_County, T1.vwGroup_PostCode, T1.vwGroup_Country, T1.vwGroup_Email, T1.vwGroup_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Chargeable AS vwGroup_Chargeable, " & vbCrLf &
                "            T.GAEnabled AS vwGroup_GAEnabled, " & vbCrLf &
                "            T.BillingTypeDsc AS vwGroup_BillingTypeDsc, " & vbCrLf &
                "            T.FundingDsc AS vwGroup_FundingDsc, " & vbCrLf &
                "            T.AreaDsc AS vwGroup_AreaDsc, " & vbCrLf &
                "            T.DepartmentDsc AS vwGroup_DepartmentDsc, " & vbCrLf &
                "            T.Department AS vwGroup_Department, " & vbCrLf &
                "            T.Area AS vwGroup_Area, " & vbCrLf &
                "            T.Funding AS vwGroup_Funding, " & vbCrLf &
                "            T.DefaultActivityRate AS vwGroup_DefaultActivityRate, " & vbCrLf &
                "            T.GroupId AS vwGroup_GroupId, " & vbCrLf &
                "            T.Genre AS vwGroup_Genre, " & vbCrLf &
                "            T.BillingType AS vwGroup_BillingType, " & vbCrLf &
                "            T.VATCode AS vwGroup_VATCode, " & vbCrLf &
                "            T.LedgerCodeID AS vwGroup_LedgerCodeID, " & vbCrLf &
                "            T.TeacherID AS vwGroup_TeacherID, " & vbCrLf &
                "            T.ContactName AS vwGroup_ContactName, " & vbCrLf &
                "            T.TeacherTitle AS vwGroup_TeacherTitle, " & vbCrLf &
                "            T.TeacherFirstName AS vwGroup_TeacherFirstName, " & vbCrLf &
                "            T.TeacherLastName AS vwGroup_TeacherLastName, " & vbCrLf &
                "            T.TeacherEmail AS vwGroup_TeacherEmail, " & vbCrLf &
                "            T.TeacherMobile AS vwGroup_TeacherMobile, " & vbCrLf &
                "            T.LandLine1 AS vwGroup_LandLine1, " & vbCrLf &
                "            T.AddressLine1 AS vwGroup_AddressLine1, " & vbCrLf &
                "            T.AddressLine2 AS vwGroup_AddressLine2, " & vbCrLf &
                "            T.Town AS vwGroup_Town, " & vbCrLf &
                "            T.County AS vwGroup_County, " & vbCrLf &
                "            T.PostCode AS vwGroup_PostCode, " & vbCrLf &
                "            T.Country AS vwGroup_Country, " & vbCrLf &
                "            T.Email AS vwGroup_Email, " & vbCrLf &
                "            T.Archive AS vwGroup_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwGroups AS T" & vbCrLf &
                "    ) AS T1")
            ' Pairs the store extent name with the finished query text. The store container prefix
            ' in the key matches the Models.Store type that the query constructs.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwGroup", builder.ToString())
        End Function

        ''' <summary>
        ''' Builds the conceptual view for Entities.vwGroups from the store extent
        ''' ModelsStoreContainer.vwGroup, producing a Models.vwGroup for each row. Its text is the
        ''' same as GetView552's apart from the constructed type, the FROM extent and the comment
        ''' label.
        ''' </summary>
        Private Function GetView553() As KeyValuePair(Of String, String)
            ' A slightly larger capacity than GetView552's builder fits the slightly different
            ' type and extent names in this text. Either way, the number affects only how memory
            ' is allocated up front, never the resulting string.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2429)
            ' The argument list passes the same 31 aliases in the same order as the store-side
            ' view, here to the conceptual constructor Models.vwGroup. Keeping both directions in
            ' one order means that a row which passes through both views lands on the same-named
            ' properties.
            builder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwGroups" & vbCrLf &
                "        [Models.vwGroup](T1.vwGroup_Chargeable, T1.vwGroup_GAEnabled, T1.vwGroup_BillingTypeDsc, T1.vwGroup_FundingDsc, T1.vwGroup_AreaDsc, T1.vwGroup_DepartmentDsc, T1.vwGroup_Department, T1.vwGroup_Area, T1.vwGroup_Funding, T1.vwGroup_DefaultActivityRate, T1.vwGroup_GroupId, T1.vwGroup_Genre, T1.vwGroup_BillingType, T1.vwGroup_VATCode, T1.vwGroup_LedgerCodeID, T1.vwGroup_TeacherID, T1.vwGroup_ContactName, T1.vwGroup_TeacherTitle, T1.vwGroup_TeacherFirstName, T1.vwGroup_TeacherLastName, T1.vwGroup_TeacherEmail, T1.vwGroup_TeacherMobile, T1.vwGroup_LandLine1, T1.vwGroup_AddressLine1, T1.vwGroup_AddressLine2, T1.vwGroup_Town, T1.vwGroup_County, T1.vwGroup_PostCode, T1.vwGroup_Country, T1.vwGroup_Email, T1.vwGroup_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Chargeable AS vwGroup_Chargeable, " & vbCrLf &
                "            T.GAEnabled AS vwGroup_GAEnabled, " & vbCrLf &
                "            T.BillingTypeDsc AS vwGroup_BillingTypeDsc, " & vbCrLf &
                "            T.FundingDsc AS vwGroup_FundingDsc, " & vbCrLf &
                "            T.AreaDsc AS vwGroup_AreaDsc, " & vbCrLf &
                "            T.DepartmentDsc AS vwGroup_DepartmentDsc, " & vbCrLf &
                "            T.Department AS vwGroup_Department, " & vbCrLf &
                "            T.Area AS vwGroup_Area, " & vbCrLf &
                "            T.Funding AS vwGroup_Funding, " & vbCrLf &
                "            T.DefaultActivityRate AS vwGroup_DefaultActivityRate, " & vbCrLf &
                "            T.GroupId AS vwGroup_GroupId, " & vbCrLf &
                "            T.Genre AS vwGroup_Genre, " & vbCrLf &
                "            T.BillingType AS vwGroup_BillingType, " & vbCrLf &
                "            T.VATCode AS vwGroup_VATCode, " & vbCrLf &
                "            T.LedgerCodeID AS vwGroup_LedgerCodeID, " & vbCrLf &
                "            T.TeacherID AS vwGroup_TeacherID, " & vbCrLf &
                "            T.ContactName AS vwGroup_ContactName, " & vbCrLf &
                "            T.TeacherTitle AS vwGroup_TeacherTitle, " & vbCrLf &
                "            T.TeacherFirstName AS vwGroup_TeacherFirstName, " & vbCrLf &
                "            T.TeacherLastName AS vwGroup_TeacherLastName, " & vbCrLf &
                "            T.TeacherEmail AS vwGroup_TeacherEmail, " & vbCrLf &
                "            T.TeacherMobile AS vwGroup_TeacherMobile, " & vbCrLf &
                "            T.LandLine1 AS vwGroup_LandLine1, " & vbCrLf &
                "            T.AddressLine1 AS vwGroup_AddressLine1, " & vbCrLf &
                "            T.AddressLine2 AS vwGroup_AddressLine2, " & vbCrLf &
                "            T.Town AS vwGroup_Town, " & vbCrLf &
                "            T.County AS vwGroup_County, " & vbCrLf &
                "            T.PostCode AS vwGroup_PostCode, " & vbCrLf &
                "            T.Country AS vwGroup_Country, " & vbCrLf &
                "            T.Email AS vwGroup_Email, " & vbCrLf &
                "            T.Archive AS vwGroup_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.vwGroup AS T" & vbCrLf &
                "    ) AS T1")
            ' The key names the conceptual entity set in the Entities container, which is the set
            ' this view fills with Models.vwGroup instances.
            Return New KeyValuePair(Of String, String)("Entities.vwGroups", builder.ToString())
        End Function

        ''' <summary>
        ''' Builds the store-side view for ModelsStoreContainer.vwLessons from the conceptual
        ''' Entities.vwLessons set, constructing a Models.Store.vwLessons for each entity. At 59
        ''' columns it is the widest view here, which is why it has the largest builder capacity.
        ''' </summary>
        Private Function GetView554() As KeyValuePair(Of String, String)
            ' The capacity is a starting size for the builder's buffer, not a limit. Appending
            ' more text than this grows the builder rather than failing.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(5546)
            ' One column needs an escaped identifier: the entity property Teacher_s_ is aliased as
            ' [vwLessons_Teacher(s)] and passed on as T1.[vwLessons_Teacher(s)]. The square
            ' brackets are needed because parentheses cannot appear in a plain Entity SQL
            ' identifier, so dropping them would break parsing. All other columns use the ordinary
            ' vwLessons_<name> alias. They are passed by position to the store type's constructor,
            ' from VenueContactDsc first to ModuleShortDsc last.
            builder.Append(vbCrLf &
                "    SELECT VALUE -- Constructing vwLessons" & vbCrLf &
                "        [Models.Store.vwLessons](T1.vwLessons_VenueContactDsc, T1.vwLessons_VenueContactID, T1.vwLessons_CustomerContactID, T1.vwLessons_CustomerContactDsc, T1.vwLessons_ContactCategory, T1.vwLessons_ActivityTypeDsc, T1.vwLessons_ChargeBasis, T1.vwLessons_ActivityPlan, T1.vwLessons_ActivityPlanDsc, T1.vwLessons_ActivityPlanStartDate, T1.vwLessons_ActivityPlanEndDate, T1.vwLessons_GroupID, T1.vwLessons_GroupName, T1.vwLessons_Allowance, T1.vwLessons_AutoDiarise, T1.vwLessons_Frequency, T1.vwLessons_Activity, T1.vwLessons_ActivityRate, T1.vwLessons_ActivityRateDsc, T1.vwLessons_ProvisionType, T1.vwLessons_ProvisionTypeDsc, T1.vwLessons_ProvisionPeriod, T1.vwLessons_ProvisionPeriodDsc, T1.vwLessons_ProvisionPeriodYear, T1.vwLessons_ProvisionPeriodNo, T1.vwLessons_Provision, T1.vwLessons_ProvisionStartDate, T1.vwLessons_ProvisionEndDate, T1.vwLessons_DiscountPercentage, T1.vwLessons_VenueRoom, T1.vwLessons_Schedule, T1.vwLessons_ScheduleCreateDateTime, T1.[vwLessons_Teacher(s)], T1.vwLessons_FirstLessonTime, T1.vwLessons_FirstLessonDay, T1.vwLessons_FirstLessonDayDsc, T1.vwLessons_Duration, T1.vwLessons_NoOfSessions, T1.vwLessons_ProvisionPeriodFromDate, T1.vwLessons_ProvisionPeriodToDate, T1.vwLessons_ProvisionPeriodType, T1.vwLessons_ActivityDsc, T1.vwLessons_ActivityGroup, T1.vwLessons_ActivityGroupDsc, T1.vwLessons_ActivityClassificationDsc, T1.vwLessons_ActivityClassification, T1.vwLessons_VenueRoomDsc, T1.vwLessons_ActivityType, T1.vwLessons_ProvisionStatus, T1.vwLessons_FirstSession, T1.vwLessons_FirstSessionDateTime, T1.vwLessons_FirstSessionDuration, T1.vwLessons_ActivityPlanNotes, T1.vwLessons_ProvisionPupilCount, T1.vwLessons_ContractType, T1.vwLessons_CourseDsc, T1.vwLessons_CourseShortDsc, T1.vwLessons_ModuleDsc, T1.vwLessons_ModuleShortDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.VenueContactDsc AS vwLessons_VenueContactDsc, " & vbCrLf &
                "            T.VenueContactID AS vwLessons_VenueContactID, " & vbCrLf &
                "            T.CustomerContactID AS vwLessons_CustomerContactID, " & vbCrLf &
                "            T.CustomerContactDsc AS vwLessons_CustomerContactDsc, " & vbCrLf &
                "            T.ContactCategory AS vwLessons_ContactCategory, " & vbCrLf &
                "            T.ActivityTypeDsc AS vwLessons_ActivityTypeDsc, " & vbCrLf &
                "            T.ChargeBasis AS vwLessons_ChargeBasis, " & vbCrLf &
                "            T.ActivityPlan AS vwLessons_ActivityPlan, " & vbCrLf &
                "            T.ActivityPlanDsc AS vwLessons_ActivityPlanDsc, " & vbCrLf &
                "            T.ActivityPlanStartDate AS vwLessons_ActivityPlanStartDate, " & vbCrLf &
                "            T.ActivityPlanEndDate AS vwLessons_ActivityPlanEndDate, " & vbCrLf &
                "            T.GroupID AS vwLessons_GroupID, " & vbCrLf &
                "            T.GroupName AS vwLessons_GroupName, " & vbCrLf &
                "            T.Allowance AS vwLessons_Allowance, " & vbCrLf &
                "            T.AutoDiarise AS vwLessons_AutoDiarise, " & vbCrLf &
                "            T.Frequency AS vwLessons_Frequency, " & vbCrLf &
                "            T.Activity AS vwLessons_Activity, " & vbCrLf &
                "            T.ActivityRate AS vwLessons_ActivityRate, " & vbCrLf &
                "            T.ActivityRateDsc AS vwLessons_ActivityRateDsc, " & vbCrLf &
                "            T.ProvisionType AS vwLessons_ProvisionType, " & vbCrLf &
                "            T.ProvisionTypeDsc AS vwLessons_ProvisionTypeDsc, " & vbCrLf &
                "            T.ProvisionPeriod AS vwLessons_ProvisionPeriod, " & vbCrLf &
                "            T.ProvisionPeriodDsc AS vwLessons_ProvisionPeriodDsc, " & vbCrLf &
                "            T.ProvisionPeriodYear AS vwLessons_ProvisionPeriodYear, " & vbCrLf &
                "            T.ProvisionPeriodNo AS vwLessons_ProvisionPeriodNo, " & vbCrLf &
                "            T.Provision AS vwLessons_Provision, " & vbCrLf &
                "            T.ProvisionStartDate AS vwLessons_ProvisionStartDate, " & vbCrLf &
                "            T.ProvisionEndDate AS vwLessons_ProvisionEndDate, " & vbCrLf &
                "            T.DiscountPercentage AS vwLessons_DiscountPercentage, " & vbCrLf &
                "            T.VenueRoom AS vwLessons_VenueRoom, " & vbCrLf &
                "            T.Schedule AS vwLessons_Schedule, " & vbCrLf &
                "            T.ScheduleCreateDateTime AS vwLessons_ScheduleCreateDateTime, " & vbCrLf &
                "            T.Teacher_s_ AS [vwLessons_Teacher(s)], " & vbCrLf &
                "            T.FirstLessonTime AS vwLessons_FirstLessonTime, " & vbCrLf &
                "            T.FirstLessonDay AS vwLessons_FirstLessonDay, " & vbCrLf &
                "            T.FirstLessonDayDsc AS vwLessons_FirstLessonDayDsc, " & vbCrLf &
                "            T.Duration AS vwLessons_Duration, " & vbCrLf &
                "            T.NoOfSessions AS vwLessons_NoOfSessions, " & vbCrLf &
                "            T.ProvisionPeriodFromDate AS vwLessons_ProvisionPeriodFromDate, " & vbCrLf &
                "            T.ProvisionPeriodToDate AS vwLessons_ProvisionPeriodToDate, " & vbCrLf &
                "            T.ProvisionPeriodType AS vwLessons_ProvisionPeriodType, " & vbCrLf &
                "            T.ActivityDsc AS vwLessons_ActivityDsc, " & vbCrLf &
                "            T.ActivityGroup AS vwLessons_ActivityGroup, " & vbCrLf &
                "            T.ActivityGroupDsc AS vwLessons_ActivityGroupDsc, " & vbCrLf &
                "            T.ActivityClassificationDsc AS vwLessons_ActivityClassificationDsc, " & vbCrLf &
                "            T.ActivityClassification AS vwLessons_ActivityClassification, " & vbCrLf &
                "            T.VenueRoomDsc AS vwLessons_VenueRoomDsc, " & vbCrLf &
                "            T.ActivityType AS vwLessons_ActivityType, " & vbCrLf &
                "            T.ProvisionStatus AS vwLessons_ProvisionStatus, " & vbCrLf &
                "            T.FirstSession AS vwLessons_FirstSession, " & vbCrLf &
                "            T.FirstSessionDateTime AS vwLessons_FirstSessionDateTime, " & vbCrLf &
                "            T.FirstSessionDuration AS vwLessons_FirstSessionDuration, " & vbCrLf &
                "            T.ActivityPlanNotes AS vwLessons_ActivityPlanNotes, " & vbCrLf &
                "            T.ProvisionPupilCount AS vwLessons_ProvisionPupilCount, " & vbCrLf &
                "            T.ContractType AS vwLessons_ContractType, " & vbCrLf &
                "            T.CourseDsc AS vwLessons_CourseDsc, " & vbCrLf &
                "            T.CourseShortDsc AS vwLessons_CourseShortDsc, " & vbCrLf &
                "            T.ModuleDsc AS vwLessons_ModuleDsc, " & vbCrLf &
                "            T.ModuleShortDsc AS vwLessons_ModuleShortDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.vwLessons AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the store extent name together with the view text. Any edit to the column
            ' list above must keep this key, the constructed Models.Store.vwLessons type and the
            ' argument order consistent with one another.
            Return New KeyValuePair(Of String, String)("ModelsStoreContainer.vwLessons", builder.ToString())
        End Function

    End Class

End Namespace
