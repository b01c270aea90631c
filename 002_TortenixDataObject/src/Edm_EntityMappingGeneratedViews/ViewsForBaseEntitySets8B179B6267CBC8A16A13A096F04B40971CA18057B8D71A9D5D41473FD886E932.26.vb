' Supplies Entity SQL text for two opposite mapping views of the vwTeacherSessions sets, each
' returned as a pair of extent name and query text. GetView584 defines the store set
' ModelsStoreContainer.vwTeacherSessions by reading the conceptual set Entities.vwTeacherSessions.
' GetView585 reads that store set back to build Models.vwTeacherSession instances for
' Entities.vwTeacherSessions. Neither method touches shared state: each builds its text in a fresh
' StringBuilder, so they can run in any order. Both queries carry the same columns in the same
' order, so any column change must be made in both methods, in the inner SELECT and the
' constructor alike.
Namespace Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits Global.System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the store-side extent in two layers. The inner SELECT reads rows of
        ''' Entities.vwTeacherSessions and renames each column. The outer SELECT VALUE then passes
        ''' those renamed columns, in order, to the store type constructor
        ''' [Models.Store.vwTeacherSessions]. The constructor is positional, so argument order, not
        ''' alias names, decides which property each value fills. TeacherContractLineDetail comes
        ''' first in both lists and fills the type's first property; DiaryUserId comes last in both
        ''' and fills the last.
        ''' </summary>
        Private Function GetView584() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The number passed to StringBuilder is only the initial buffer size. If the appended
            ' text is longer, the builder grows; if it is shorter, the spare room goes unused. The
            ' returned string is the same either way, so the number need not be updated when the
            ' query text is edited.
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(9798)
            ' An Entity SQL comment begun with -- runs to the end of its line. The vbCrLf right
            ' after "Constructing vwTeacherSessions" is what ends it; dropping it would turn the
            ' type constructor, up to the next line break, into comment text. SELECT VALUE yields
            ' the constructed instances themselves rather than rows that wrap them. The leading
            ' vbCrLf and the space indentation are layout only.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwTeacherSessions" & vbCrLf & "        [Models.Store.vwTe")
            ' The query text is cut into chunks without regard to token boundaries, so names are
            ' split across Append calls. For example, "[Models.Store.vwTe" on the previous line
            ' and "acherSessions]" here join into [Models.Store.vwTeacherSessions]. Only the
            ' concatenated text matters: search the joined string when editing, and change both
            ' halves of a split name together.
            builder.Append("acherSessions](T1.vwTeacherSessions_TeacherContractLineDetail, T1.vwTeacherSessi")
            builder.Append("ons_DiaryUserTaskResult, T1.vwTeacherSessions_PayAuthorizedBy, T1.vwTeacherSessi")
            builder.Append("ons_DiaryUserOrgStartDateTime, T1.vwTeacherSessions_DiaryUserStartDateTime, T1.v")
            builder.Append("wTeacherSessions_DiaryUserOrgDuration, T1.vwTeacherSessions_DiaryUserDuration, T")
            builder.Append("1.vwTeacherSessions_PayAuthorizedDate, T1.vwTeacherSessions_PayClaimProcessed, T")
            builder.Append("1.vwTeacherSessions_DiaryUserBreakTime, T1.vwTeacherSessions_DiaryUserTravelTime")
            builder.Append(", T1.vwTeacherSessions_DiaryUserTravelMileage, T1.vwTeacherSessions_DiaryUserTas")
            builder.Append("kResultDsc, T1.vwTeacherSessions_DiaryUserPayTeacher, T1.vwTeacherSessions_Diary")
            builder.Append("UserMakeupRequired, T1.vwTeacherSessions_SessionNo, T1.vwTeacherSessions_Session")
            builder.Append("MakeUpNo, T1.vwTeacherSessions_ExtraSession, T1.vwTeacherSessions_DiaryVenueStar")
            builder.Append("tDateTime, T1.vwTeacherSessions_DiaryVenueDuration, T1.vwTeacherSessions_VenueRo")
            builder.Append("om, T1.vwTeacherSessions_VenueRoomDsc, T1.vwTeacherSessions_Modified, T1.vwTeach")
            builder.Append("erSessions_DiaryVenueOrgStartDateTime, T1.vwTeacherSessions_DiaryVenueOrgDuratio")
            builder.Append("n, T1.vwTeacherSessions_OrgVenueRoom, T1.vwTeacherSessions_OrgVenueRoomDsc, T1.v")
            ' Each argument is T1 followed by an alias produced by the inner SELECT below. Every
            ' name here must match one of those AS aliases exactly, since T1 exposes only the
            ' aliased names and an unmatched one cannot be resolved. DiaryVenueTaskResult and
            ' DiaryVenueTaskResultDsc sit next to each other in both lists, which keeps their
            ' positions aligned.
            builder.Append("wTeacherSessions_DiaryVenueTaskResult, T1.vwTeacherSessions_DiaryVenueTaskResult")
            builder.Append("Dsc, T1.vwTeacherSessions_Schedule, T1.vwTeacherSessions_Provision, T1.vwTeacher")
            builder.Append("Sessions_ActivityPlan, T1.vwTeacherSessions_DayOfWeekNo, T1.vwTeacherSessions_Da")
            builder.Append("yOfWeek, T1.vwTeacherSessions_OrgDayOfWeekNo, T1.vwTeacherSessions_OrgDayOfWeek,")
            builder.Append(" T1.vwTeacherSessions_Title, T1.vwTeacherSessions_FirstName, T1.vwTeacherSession")
            builder.Append("s_MiddleName, T1.vwTeacherSessions_LastName, T1.vwTeacherSessions_KnownAs, T1.vw")
            builder.Append("TeacherSessions_Email, T1.vwTeacherSessions_LandLine1, T1.vwTeacherSessions_Land")
            builder.Append("Line2, T1.vwTeacherSessions_Mobile1, T1.vwTeacherSessions_Mobile2, T1.vwTeacherS")
            builder.Append("essions_AddressLine1, T1.vwTeacherSessions_AddressLine2, T1.vwTeacherSessions_To")
            builder.Append("wn, T1.vwTeacherSessions_County, T1.vwTeacherSessions_PostCode, T1.vwTeacherSess")
            builder.Append("ions_Country, T1.vwTeacherSessions_Position, T1.vwTeacherSessions_DOB, T1.vwTeac")
            builder.Append("herSessions_Gender, T1.vwTeacherSessions_AreaDsc, T1.vwTeacherSessions_Departmen")
            builder.Append("tDsc, T1.vwTeacherSessions_FacultyDsc, T1.vwTeacherSessions_DateStarted, T1.vwTe")
            builder.Append("acherSessions_DateFinished, T1.vwTeacherSessions_NINumber, T1.vwTeacherSessions_")
            builder.Append("PayReference, T1.vwTeacherSessions_ContractBasis, T1.vwTeacherSessions_Qualified")
            builder.Append("Teacher, T1.vwTeacherSessions_DfEENo, T1.vwTeacherSessions_TravelBase, T1.vwTeac")
            builder.Append("herSessions_StdPayCode, T1.vwTeacherSessions_BackPayCode, T1.vwTeacherSessions_S")
            builder.Append("ickPayCode, T1.vwTeacherSessions_ExpensesCode, T1.vwTeacherSessions_BankAccountN")
            builder.Append("o, T1.vwTeacherSessions_BankAccountSortCode, T1.vwTeacherSessions_BankAccountNam")
            builder.Append("e, T1.vwTeacherSessions_FTE, T1.vwTeacherSessions_FTEDate, T1.vwTeacherSessions_")
            builder.Append("PayScaleDsc, T1.vwTeacherSessions_PayScalePoint, T1.vwTeacherSessions_IsHourlyRa")
            ' TeacherID sits deep in the argument list rather than at its start. Its position here
            ' has to follow the constructed type's property order, so moving it in this list alone
            ' would shift every later value into the wrong property.
            builder.Append("te, T1.vwTeacherSessions_PayScaleAmt, T1.vwTeacherSessions_TeacherID, T1.vwTeach")
            builder.Append("erSessions_Area, T1.vwTeacherSessions_Faculty, T1.vwTeacherSessions_Department, ")
            builder.Append("T1.vwTeacherSessions_TeacherContract, T1.vwTeacherSessions_LineManagerContactID,")
            builder.Append(" T1.vwTeacherSessions_LineManager, T1.vwTeacherSessions_TeacherContractDsc, T1.v")
            builder.Append("wTeacherSessions_AllowLiveAccess, T1.vwTeacherSessions_LastLoginDateWeb, T1.vwTe")
            builder.Append("acherSessions_LastLoginDateMobile, T1.vwTeacherSessions_Archive, T1.vwTeacherSes")
            builder.Append("sions_DBSCheck, T1.vwTeacherSessions_DBSCheckSubmit, T1.vwTeacherSessions_DBSChe")
            ' The closing parenthesis after DiaryUserId ends the constructor argument list. The
            ' FROM ( that follows opens the subquery later named T1, so the parenthesis must
            ' balance with the ") AS T1" appended at the end of this method.
            builder.Append("ckRef, T1.vwTeacherSessions_DiaryUserId)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "         ")
            ' The inner SELECT renames each column of T with the vwTeacherSessions_ prefix.
            ' T.TeacherContractLineDetail, for example, becomes
            ' vwTeacherSessions_TeacherContractLineDetail, the name the outer list reads through
            ' T1. A line break is also split across chunks here: vbCr ends this Append and vbLf
            ' starts the next, so the joined text still holds a normal CRLF pair.
            builder.Append("   T.TeacherContractLineDetail AS vwTeacherSessions_TeacherContractLineDetail, " & vbCr)
            builder.Append(vbLf & "            T.DiaryUserTaskResult AS vwTeacherSessions_DiaryUserTaskResult, " & vbCrLf & " ")
            builder.Append("           T.PayAuthorizedBy AS vwTeacherSessions_PayAuthorizedBy, " & vbCrLf & "           ")
            builder.Append(" T.DiaryUserOrgStartDateTime AS vwTeacherSessions_DiaryUserOrgStartDateTime, " & vbCrLf & " ")
            builder.Append("           T.DiaryUserStartDateTime AS vwTeacherSessions_DiaryUserStartDateTime,")
            ' Several rows put the trailing space and vbCrLf at the start of the next Append
            ' instead of the end of the current one. The joined text is identical either way, so
            ' such seams can be moved freely as long as no character is lost or doubled.
            builder.Append(" " & vbCrLf & "            T.DiaryUserOrgDuration AS vwTeacherSessions_DiaryUserOrgDuration,")
            builder.Append(" " & vbCrLf & "            T.DiaryUserDuration AS vwTeacherSessions_DiaryUserDuration, " & vbCrLf & "   ")
            builder.Append("         T.PayAuthorizedDate AS vwTeacherSessions_PayAuthorizedDate, " & vbCrLf & "         ")
            builder.Append("   T.PayClaimProcessed AS vwTeacherSessions_PayClaimProcessed, " & vbCrLf & "            T.D")
            builder.Append("iaryUserBreakTime AS vwTeacherSessions_DiaryUserBreakTime, " & vbCrLf & "            T.Diary")
            builder.Append("UserTravelTime AS vwTeacherSessions_DiaryUserTravelTime, " & vbCrLf & "            T.DiaryUs")
            builder.Append("erTravelMileage AS vwTeacherSessions_DiaryUserTravelMileage, " & vbCrLf & "            T.Dia")
            builder.Append("ryUserTaskResultDsc AS vwTeacherSessions_DiaryUserTaskResultDsc, " & vbCrLf & "            T")
            builder.Append(".DiaryUserPayTeacher AS vwTeacherSessions_DiaryUserPayTeacher, " & vbCrLf & "            T.D")
            builder.Append("iaryUserMakeupRequired AS vwTeacherSessions_DiaryUserMakeupRequired, " & vbCrLf & "         ")
            builder.Append("   T.SessionNo AS vwTeacherSessions_SessionNo, " & vbCrLf & "            T.SessionMakeUpNo A")
            builder.Append("S vwTeacherSessions_SessionMakeUpNo, " & vbCrLf & "            T.ExtraSession AS vwTeacherSe")
            builder.Append("ssions_ExtraSession, " & vbCrLf & "            T.DiaryVenueStartDateTime AS vwTeacherSession")
            builder.Append("s_DiaryVenueStartDateTime, " & vbCrLf & "            T.DiaryVenueDuration AS vwTeacherSessio")
            builder.Append("ns_DiaryVenueDuration, " & vbCrLf & "            T.VenueRoom AS vwTeacherSessions_VenueRoom,")
            builder.Append(" " & vbCrLf & "            T.VenueRoomDsc AS vwTeacherSessions_VenueRoomDsc, " & vbCrLf & "            T")
            builder.Append(".Modified AS vwTeacherSessions_Modified, " & vbCrLf & "            T.DiaryVenueOrgStartDateT")
            builder.Append("ime AS vwTeacherSessions_DiaryVenueOrgStartDateTime, " & vbCrLf & "            T.DiaryVenueO")
            builder.Append("rgDuration AS vwTeacherSessions_DiaryVenueOrgDuration, " & vbCrLf & "            T.OrgVenueR")
            builder.Append("oom AS vwTeacherSessions_OrgVenueRoom, " & vbCrLf & "            T.OrgVenueRoomDsc AS vwTeac")
            builder.Append("herSessions_OrgVenueRoomDsc, " & vbCrLf & "            T.DiaryVenueTaskResult AS vwTeacherSe")
            builder.Append("ssions_DiaryVenueTaskResult, " & vbCrLf & "            T.DiaryVenueTaskResultDsc AS vwTeache")
            builder.Append("rSessions_DiaryVenueTaskResultDsc, " & vbCrLf & "            T.Schedule AS vwTeacherSessions")
            builder.Append("_Schedule, " & vbCrLf & "            T.Provision AS vwTeacherSessions_Provision, " & vbCrLf & "         ")
            builder.Append("   T.ActivityPlan AS vwTeacherSessions_ActivityPlan, " & vbCrLf & "            T.DayOfWeekNo")
            builder.Append(" AS vwTeacherSessions_DayOfWeekNo, " & vbCrLf & "            T.DayOfWeek AS vwTeacherSession")
            builder.Append("s_DayOfWeek, " & vbCrLf & "            T.OrgDayOfWeekNo AS vwTeacherSessions_OrgDayOfWeekNo,")
            builder.Append(" " & vbCrLf & "            T.OrgDayOfWeek AS vwTeacherSessions_OrgDayOfWeek, " & vbCrLf & "            T")
            builder.Append(".Title AS vwTeacherSessions_Title, " & vbCrLf & "            T.FirstName AS vwTeacherSession")
            builder.Append("s_FirstName, " & vbCrLf & "            T.MiddleName AS vwTeacherSessions_MiddleName, " & vbCrLf & "     ")
            builder.Append("       T.LastName AS vwTeacherSessions_LastName, " & vbCrLf & "            T.KnownAs AS vwTe")
            builder.Append("acherSessions_KnownAs, " & vbCrLf & "            T.Email AS vwTeacherSessions_Email, " & vbCrLf & "     ")
            builder.Append("       T.LandLine1 AS vwTeacherSessions_LandLine1, " & vbCrLf & "            T.LandLine2 AS ")
            builder.Append("vwTeacherSessions_LandLine2, " & vbCrLf & "            T.Mobile1 AS vwTeacherSessions_Mobile")
            builder.Append("1, " & vbCrLf & "            T.Mobile2 AS vwTeacherSessions_Mobile2, " & vbCrLf & "            T.Address")
            builder.Append("Line1 AS vwTeacherSessions_AddressLine1, " & vbCrLf & "            T.AddressLine2 AS vwTeach")
            builder.Append("erSessions_AddressLine2, " & vbCrLf & "            T.Town AS vwTeacherSessions_Town, " & vbCrLf & "     ")
            builder.Append("       T.County AS vwTeacherSessions_County, " & vbCrLf & "            T.PostCode AS vwTeach")
            builder.Append("erSessions_PostCode, " & vbCrLf & "            T.Country AS vwTeacherSessions_Country, " & vbCrLf & "   ")
            builder.Append("         T.Position AS vwTeacherSessions_Position, " & vbCrLf & "            T.DOB AS vwTeac")
            builder.Append("herSessions_DOB, " & vbCrLf & "            T.Gender AS vwTeacherSessions_Gender, " & vbCrLf & "         ")
            builder.Append("   T.AreaDsc AS vwTeacherSessions_AreaDsc, " & vbCrLf & "            T.DepartmentDsc AS vwTe")
            builder.Append("acherSessions_DepartmentDsc, " & vbCrLf & "            T.FacultyDsc AS vwTeacherSessions_Fac")
            builder.Append("ultyDsc, " & vbCrLf & "            T.DateStarted AS vwTeacherSessions_DateStarted, " & vbCrLf & "       ")
            builder.Append("     T.DateFinished AS vwTeacherSessions_DateFinished, " & vbCrLf & "            T.NINumber ")
            builder.Append("AS vwTeacherSessions_NINumber, " & vbCrLf & "            T.PayReference AS vwTeacherSessions")
            builder.Append("_PayReference, " & vbCrLf & "            T.ContractBasis AS vwTeacherSessions_ContractBasis,")
            builder.Append(" " & vbCrLf & "            T.QualifiedTeacher AS vwTeacherSessions_QualifiedTeacher, " & vbCrLf & "     ")
            builder.Append("       T.DfEENo AS vwTeacherSessions_DfEENo, " & vbCrLf & "            T.TravelBase AS vwTea")
            builder.Append("cherSessions_TravelBase, " & vbCrLf & "            T.StdPayCode AS vwTeacherSessions_StdPayC")
            builder.Append("ode, " & vbCrLf & "            T.BackPayCode AS vwTeacherSessions_BackPayCode, " & vbCrLf & "           ")
            builder.Append(" T.SickPayCode AS vwTeacherSessions_SickPayCode, " & vbCrLf & "            T.ExpensesCode AS")
            builder.Append(" vwTeacherSessions_ExpensesCode, " & vbCrLf & "            T.BankAccountNo AS vwTeacherSessi")
            builder.Append("ons_BankAccountNo, " & vbCrLf & "            T.BankAccountSortCode AS vwTeacherSessions_Bank")
            builder.Append("AccountSortCode, " & vbCrLf & "            T.BankAccountName AS vwTeacherSessions_BankAccoun")
            builder.Append("tName, " & vbCrLf & "            T.FTE AS vwTeacherSessions_FTE, " & vbCrLf & "            T.FTEDate AS ")
            builder.Append("vwTeacherSessions_FTEDate, " & vbCrLf & "            T.PayScaleDsc AS vwTeacherSessions_PayS")
            builder.Append("caleDsc, " & vbCrLf & "            T.PayScalePoint AS vwTeacherSessions_PayScalePoint, " & vbCrLf & "   ")
            builder.Append("         T.IsHourlyRate AS vwTeacherSessions_IsHourlyRate, " & vbCrLf & "            T.PaySc")
            builder.Append("aleAmt AS vwTeacherSessions_PayScaleAmt, " & vbCrLf & "            T.TeacherID AS vwTeacherS")
            builder.Append("essions_TeacherID, " & vbCrLf & "            T.Area AS vwTeacherSessions_Area, " & vbCrLf & "           ")
            builder.Append(" T.Faculty AS vwTeacherSessions_Faculty, " & vbCrLf & "            T.Department AS vwTeacher")
            builder.Append("Sessions_Department, " & vbCrLf & "            T.TeacherContract AS vwTeacherSessions_Teache")
            builder.Append("rContract, " & vbCrLf & "            T.LineManagerContactID AS vwTeacherSessions_LineManager")
            builder.Append("ContactID, " & vbCrLf & "            T.LineManager AS vwTeacherSessions_LineManager, " & vbCrLf & "     ")
            builder.Append("       T.TeacherContractDsc AS vwTeacherSessions_TeacherContractDsc, " & vbCrLf & "         ")
            builder.Append("   T.AllowLiveAccess AS vwTeacherSessions_AllowLiveAccess, " & vbCrLf & "            T.LastL")
            builder.Append("oginDateWeb AS vwTeacherSessions_LastLoginDateWeb, " & vbCrLf & "            T.LastLoginDate")
            builder.Append("Mobile AS vwTeacherSessions_LastLoginDateMobile, " & vbCrLf & "            T.Archive AS vwTe")
            ' Same split line break as at the top of the inner SELECT: vbCr ends this chunk and
            ' vbLf opens the next. The DBSCheck and DBSCheckSubmit rows therefore stay on separate
            ' lines of the joined text.
            builder.Append("acherSessions_Archive, " & vbCrLf & "            T.DBSCheck AS vwTeacherSessions_DBSCheck, " & vbCr)
            builder.Append(vbLf & "            T.DBSCheckSubmit AS vwTeacherSessions_DBSCheckSubmit, " & vbCrLf & "           ")
            builder.Append(" T.DBSCheckRef AS vwTeacherSessions_DBSCheckRef, " & vbCrLf & "            T.DiaryUserId AS ")
            ' The inner SELECT ends with the constant column True AS _from0. DiaryUserId is
            ' therefore followed by a comma like every other row, and the column list stays valid.
            ' _from0 is not among the constructor arguments above.
            builder.Append("vwTeacherSessions_DiaryUserId, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Entiti")
            ' The source is the conceptual set Entities.vwTeacherSessions, aliased T, and the
            ' subquery is aliased T1 to match the T1. prefixes in the constructor. Renaming either
            ' alias means renaming every reference to it inside this same string.
            builder.Append("es.vwTeacherSessions AS T" & vbCrLf & "    ) AS T1")
            ' The key is the container-qualified name of the extent this query defines; the value
            ' is the full query text. Nothing in the text itself mentions
            ' ModelsStoreContainer.vwTeacherSessions, so the key alone ties the text to that set
            ' and must match the extent name exactly.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.vwTeacherSessions", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the reverse view for the conceptual set. Rows of the store extent
        ''' ModelsStoreContainer.vwTeacherSessions are renamed with the vwTeacherSession_ prefix,
        ''' with no trailing s. They are then passed positionally to the entity type constructor
        ''' [Models.vwTeacherSession]. The column list and order mirror GetView584 exactly; only the
        ''' constructed type, the alias prefix and the source set differ. The two methods can
        ''' therefore be checked against each other column by column when the mapping changes.
        ''' </summary>
        Private Function GetView585() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' As in GetView584, this number is only a starting capacity for the builder. The
            ' result does not depend on it matching the final length of the text.
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(9613)
            ' The constructor names the entity type Models.vwTeacherSession, singular, while the
            ' key returned at the end names the set Entities.vwTeacherSessions, plural. The two
            ' names are not interchangeable. The vbCrLf after the -- comment is again what keeps
            ' the constructor out of the comment.
            builder.Append(vbCrLf & "    SELECT VALUE -- Constructing vwTeacherSessions" & vbCrLf & "        [Models.vwTeacherS")
            builder.Append("ession](T1.vwTeacherSession_TeacherContractLineDetail, T1.vwTeacherSession_Diary")
            builder.Append("UserTaskResult, T1.vwTeacherSession_PayAuthorizedBy, T1.vwTeacherSession_DiaryUs")
            builder.Append("erOrgStartDateTime, T1.vwTeacherSession_DiaryUserStartDateTime, T1.vwTeacherSess")
            builder.Append("ion_DiaryUserOrgDuration, T1.vwTeacherSession_DiaryUserDuration, T1.vwTeacherSes")
            builder.Append("sion_PayAuthorizedDate, T1.vwTeacherSession_PayClaimProcessed, T1.vwTeacherSessi")
            builder.Append("on_DiaryUserBreakTime, T1.vwTeacherSession_DiaryUserTravelTime, T1.vwTeacherSess")
            builder.Append("ion_DiaryUserTravelMileage, T1.vwTeacherSession_DiaryUserTaskResultDsc, T1.vwTea")
            builder.Append("cherSession_DiaryUserPayTeacher, T1.vwTeacherSession_DiaryUserMakeupRequired, T1")
            builder.Append(".vwTeacherSession_SessionNo, T1.vwTeacherSession_SessionMakeUpNo, T1.vwTeacherSe")
            builder.Append("ssion_ExtraSession, T1.vwTeacherSession_DiaryVenueStartDateTime, T1.vwTeacherSes")
            builder.Append("sion_DiaryVenueDuration, T1.vwTeacherSession_VenueRoom, T1.vwTeacherSession_Venu")
            builder.Append("eRoomDsc, T1.vwTeacherSession_Modified, T1.vwTeacherSession_DiaryVenueOrgStartDa")
            builder.Append("teTime, T1.vwTeacherSession_DiaryVenueOrgDuration, T1.vwTeacherSession_OrgVenueR")
            builder.Append("oom, T1.vwTeacherSession_OrgVenueRoomDsc, T1.vwTeacherSession_DiaryVenueTaskResu")
            builder.Append("lt, T1.vwTeacherSession_DiaryVenueTaskResultDsc, T1.vwTeacherSession_Schedule, T")
            builder.Append("1.vwTeacherSession_Provision, T1.vwTeacherSession_ActivityPlan, T1.vwTeacherSess")
            builder.Append("ion_DayOfWeekNo, T1.vwTeacherSession_DayOfWeek, T1.vwTeacherSession_OrgDayOfWeek")
            builder.Append("No, T1.vwTeacherSession_OrgDayOfWeek, T1.vwTeacherSession_Title, T1.vwTeacherSes")
            builder.Append("sion_FirstName, T1.vwTeacherSession_MiddleName, T1.vwTeacherSession_LastName, T1")
            builder.Append(".vwTeacherSession_KnownAs, T1.vwTeacherSession_Email, T1.vwTeacherSession_LandLi")
            builder.Append("ne1, T1.vwTeacherSession_LandLine2, T1.vwTeacherSession_Mobile1, T1.vwTeacherSes")
            builder.Append("sion_Mobile2, T1.vwTeacherSession_AddressLine1, T1.vwTeacherSession_AddressLine2")
            builder.Append(", T1.vwTeacherSession_Town, T1.vwTeacherSession_County, T1.vwTeacherSession_Post")
            builder.Append("Code, T1.vwTeacherSession_Country, T1.vwTeacherSession_Position, T1.vwTeacherSes")
            builder.Append("sion_DOB, T1.vwTeacherSession_Gender, T1.vwTeacherSession_AreaDsc, T1.vwTeacherS")
            builder.Append("ession_DepartmentDsc, T1.vwTeacherSession_FacultyDsc, T1.vwTeacherSession_DateSt")
            builder.Append("arted, T1.vwTeacherSession_DateFinished, T1.vwTeacherSession_NINumber, T1.vwTeac")
            ' The prefix is vwTeacherSession_ throughout this method, not the vwTeacherSessions_
            ' used in GetView584. Pasting a name from the other method without adjusting the
            ' prefix would reference an alias that this inner SELECT never defines.
            builder.Append("herSession_PayReference, T1.vwTeacherSession_ContractBasis, T1.vwTeacherSession_")
            builder.Append("QualifiedTeacher, T1.vwTeacherSession_DfEENo, T1.vwTeacherSession_TravelBase, T1")
            builder.Append(".vwTeacherSession_StdPayCode, T1.vwTeacherSession_BackPayCode, T1.vwTeacherSessi")
            builder.Append("on_SickPayCode, T1.vwTeacherSession_ExpensesCode, T1.vwTeacherSession_BankAccoun")
            builder.Append("tNo, T1.vwTeacherSession_BankAccountSortCode, T1.vwTeacherSession_BankAccountNam")
            builder.Append("e, T1.vwTeacherSession_FTE, T1.vwTeacherSession_FTEDate, T1.vwTeacherSession_Pay")
            builder.Append("ScaleDsc, T1.vwTeacherSession_PayScalePoint, T1.vwTeacherSession_IsHourlyRate, T")
            builder.Append("1.vwTeacherSession_PayScaleAmt, T1.vwTeacherSession_TeacherID, T1.vwTeacherSessi")
            builder.Append("on_Area, T1.vwTeacherSession_Faculty, T1.vwTeacherSession_Department, T1.vwTeach")
            builder.Append("erSession_TeacherContract, T1.vwTeacherSession_LineManagerContactID, T1.vwTeache")
            builder.Append("rSession_LineManager, T1.vwTeacherSession_TeacherContractDsc, T1.vwTeacherSessio")
            builder.Append("n_AllowLiveAccess, T1.vwTeacherSession_LastLoginDateWeb, T1.vwTeacherSession_Las")
            builder.Append("tLoginDateMobile, T1.vwTeacherSession_Archive, T1.vwTeacherSession_DBSCheck, T1.")
            builder.Append("vwTeacherSession_DBSCheckSubmit, T1.vwTeacherSession_DBSCheckRef, T1.vwTeacherSe")
            ' After DiaryUserId the argument list closes and the subquery opens. The first inner
            ' column is split across this Append and the next, joining as
            ' T.TeacherContractLineDetail AS vwTeacherSession_TeacherContractLineDetail, which
            ' matches the first constructor argument.
            builder.Append("ssion_DiaryUserId)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.TeacherContractLi")
            builder.Append("neDetail AS vwTeacherSession_TeacherContractLineDetail, " & vbCrLf & "            T.DiaryUse")
            builder.Append("rTaskResult AS vwTeacherSession_DiaryUserTaskResult, " & vbCrLf & "            T.PayAuthoriz")
            builder.Append("edBy AS vwTeacherSession_PayAuthorizedBy, " & vbCrLf & "            T.DiaryUserOrgStartDateT")
            builder.Append("ime AS vwTeacherSession_DiaryUserOrgStartDateTime, " & vbCrLf & "            T.DiaryUserStar")
            builder.Append("tDateTime AS vwTeacherSession_DiaryUserStartDateTime, " & vbCrLf & "            T.DiaryUserO")
            builder.Append("rgDuration AS vwTeacherSession_DiaryUserOrgDuration, " & vbCrLf & "            T.DiaryUserDu")
            builder.Append("ration AS vwTeacherSession_DiaryUserDuration, " & vbCrLf & "            T.PayAuthorizedDate ")
            builder.Append("AS vwTeacherSession_PayAuthorizedDate, " & vbCrLf & "            T.PayClaimProcessed AS vwTe")
            builder.Append("acherSession_PayClaimProcessed, " & vbCrLf & "            T.DiaryUserBreakTime AS vwTeacherS")
            builder.Append("ession_DiaryUserBreakTime, " & vbCrLf & "            T.DiaryUserTravelTime AS vwTeacherSessi")
            builder.Append("on_DiaryUserTravelTime, " & vbCrLf & "            T.DiaryUserTravelMileage AS vwTeacherSessi")
            builder.Append("on_DiaryUserTravelMileage, " & vbCrLf & "            T.DiaryUserTaskResultDsc AS vwTeacherSe")
            builder.Append("ssion_DiaryUserTaskResultDsc, " & vbCrLf & "            T.DiaryUserPayTeacher AS vwTeacherSe")
            builder.Append("ssion_DiaryUserPayTeacher, " & vbCrLf & "            T.DiaryUserMakeupRequired AS vwTeacherS")
            builder.Append("ession_DiaryUserMakeupRequired, " & vbCrLf & "            T.SessionNo AS vwTeacherSession_Se")
            ' This Append ends exactly on vbCrLf, so the next chunk starts with the indentation of
            ' the ExtraSession row. A line break can fall at either end of an Append without
            ' changing the joined text.
            builder.Append("ssionNo, " & vbCrLf & "            T.SessionMakeUpNo AS vwTeacherSession_SessionMakeUpNo, " & vbCrLf)
            builder.Append("            T.ExtraSession AS vwTeacherSession_ExtraSession, " & vbCrLf & "            T.Dia")
            builder.Append("ryVenueStartDateTime AS vwTeacherSession_DiaryVenueStartDateTime, " & vbCrLf & "            ")
            builder.Append("T.DiaryVenueDuration AS vwTeacherSession_DiaryVenueDuration, " & vbCrLf & "            T.Ven")
            builder.Append("ueRoom AS vwTeacherSession_VenueRoom, " & vbCrLf & "            T.VenueRoomDsc AS vwTeacherS")
            builder.Append("ession_VenueRoomDsc, " & vbCrLf & "            T.Modified AS vwTeacherSession_Modified, " & vbCrLf & "  ")
            builder.Append("          T.DiaryVenueOrgStartDateTime AS vwTeacherSession_DiaryVenueOrgStartDat")
            builder.Append("eTime, " & vbCrLf & "            T.DiaryVenueOrgDuration AS vwTeacherSession_DiaryVenueOrgDu")
            builder.Append("ration, " & vbCrLf & "            T.OrgVenueRoom AS vwTeacherSession_OrgVenueRoom, " & vbCrLf & "       ")
            builder.Append("     T.OrgVenueRoomDsc AS vwTeacherSession_OrgVenueRoomDsc, " & vbCrLf & "            T.Diar")
            builder.Append("yVenueTaskResult AS vwTeacherSession_DiaryVenueTaskResult, " & vbCrLf & "            T.Diary")
            builder.Append("VenueTaskResultDsc AS vwTeacherSession_DiaryVenueTaskResultDsc, " & vbCrLf & "            T.")
            builder.Append("Schedule AS vwTeacherSession_Schedule, " & vbCrLf & "            T.Provision AS vwTeacherSes")
            ' vbCr closes this Append and vbLf opens the next, forming one CRLF in the joined
            ' text. The ActivityPlan and DayOfWeekNo rows therefore stay on separate lines.
            builder.Append("sion_Provision, " & vbCrLf & "            T.ActivityPlan AS vwTeacherSession_ActivityPlan, " & vbCr)
            builder.Append(vbLf & "            T.DayOfWeekNo AS vwTeacherSession_DayOfWeekNo, " & vbCrLf & "            T.DayO")
            builder.Append("fWeek AS vwTeacherSession_DayOfWeek, " & vbCrLf & "            T.OrgDayOfWeekNo AS vwTeacher")
            builder.Append("Session_OrgDayOfWeekNo, " & vbCrLf & "            T.OrgDayOfWeek AS vwTeacherSession_OrgDayO")
            builder.Append("fWeek, " & vbCrLf & "            T.Title AS vwTeacherSession_Title, " & vbCrLf & "            T.FirstNam")
            builder.Append("e AS vwTeacherSession_FirstName, " & vbCrLf & "            T.MiddleName AS vwTeacherSession_")
            builder.Append("MiddleName, " & vbCrLf & "            T.LastName AS vwTeacherSession_LastName, " & vbCrLf & "           ")
            builder.Append(" T.KnownAs AS vwTeacherSession_KnownAs, " & vbCrLf & "            T.Email AS vwTeacherSessio")
            builder.Append("n_Email, " & vbCrLf & "            T.LandLine1 AS vwTeacherSession_LandLine1, " & vbCrLf & "            ")
            builder.Append("T.LandLine2 AS vwTeacherSession_LandLine2, " & vbCrLf & "            T.Mobile1 AS vwTeacherS")
            builder.Append("ession_Mobile1, " & vbCrLf & "            T.Mobile2 AS vwTeacherSession_Mobile2, " & vbCrLf & "         ")
            builder.Append("   T.AddressLine1 AS vwTeacherSession_AddressLine1, " & vbCrLf & "            T.AddressLine2")
            builder.Append(" AS vwTeacherSession_AddressLine2, " & vbCrLf & "            T.Town AS vwTeacherSession_Town")
            builder.Append(", " & vbCrLf & "            T.County AS vwTeacherSession_County, " & vbCrLf & "            T.PostCode AS")
            builder.Append(" vwTeacherSession_PostCode, " & vbCrLf & "            T.Country AS vwTeacherSession_Country,")
            builder.Append(" " & vbCrLf & "            T.Position AS vwTeacherSession_Position, " & vbCrLf & "            T.DOB AS v")
            builder.Append("wTeacherSession_DOB, " & vbCrLf & "            T.Gender AS vwTeacherSession_Gender, " & vbCrLf & "      ")
            builder.Append("      T.AreaDsc AS vwTeacherSession_AreaDsc, " & vbCrLf & "            T.DepartmentDsc AS vw")
            builder.Append("TeacherSession_DepartmentDsc, " & vbCrLf & "            T.FacultyDsc AS vwTeacherSession_Fac")
            builder.Append("ultyDsc, " & vbCrLf & "            T.DateStarted AS vwTeacherSession_DateStarted, " & vbCrLf & "        ")
            builder.Append("    T.DateFinished AS vwTeacherSession_DateFinished, " & vbCrLf & "            T.NINumber AS")
            builder.Append(" vwTeacherSession_NINumber, " & vbCrLf & "            T.PayReference AS vwTeacherSession_Pay")
            builder.Append("Reference, " & vbCrLf & "            T.ContractBasis AS vwTeacherSession_ContractBasis, " & vbCrLf & "  ")
            builder.Append("          T.QualifiedTeacher AS vwTeacherSession_QualifiedTeacher, " & vbCrLf & "           ")
            builder.Append(" T.DfEENo AS vwTeacherSession_DfEENo, " & vbCrLf & "            T.TravelBase AS vwTeacherSes")
            builder.Append("sion_TravelBase, " & vbCrLf & "            T.StdPayCode AS vwTeacherSession_StdPayCode, " & vbCrLf & "  ")
            builder.Append("          T.BackPayCode AS vwTeacherSession_BackPayCode, " & vbCrLf & "            T.SickPay")
            builder.Append("Code AS vwTeacherSession_SickPayCode, " & vbCrLf & "            T.ExpensesCode AS vwTeacherS")
            builder.Append("ession_ExpensesCode, " & vbCrLf & "            T.BankAccountNo AS vwTeacherSession_BankAccou")
            builder.Append("ntNo, " & vbCrLf & "            T.BankAccountSortCode AS vwTeacherSession_BankAccountSortCod")
            builder.Append("e, " & vbCrLf & "            T.BankAccountName AS vwTeacherSession_BankAccountName, " & vbCrLf & "      ")
            builder.Append("      T.FTE AS vwTeacherSession_FTE, " & vbCrLf & "            T.FTEDate AS vwTeacherSession")
            builder.Append("_FTEDate, " & vbCrLf & "            T.PayScaleDsc AS vwTeacherSession_PayScaleDsc, " & vbCrLf & "       ")
            builder.Append("     T.PayScalePoint AS vwTeacherSession_PayScalePoint, " & vbCrLf & "            T.IsHourly")
            builder.Append("Rate AS vwTeacherSession_IsHourlyRate, " & vbCrLf & "            T.PayScaleAmt AS vwTeacherS")
            builder.Append("ession_PayScaleAmt, " & vbCrLf & "            T.TeacherID AS vwTeacherSession_TeacherID, " & vbCrLf & " ")
            builder.Append("           T.Area AS vwTeacherSession_Area, " & vbCrLf & "            T.Faculty AS vwTeacher")
            builder.Append("Session_Faculty, " & vbCrLf & "            T.Department AS vwTeacherSession_Department, " & vbCrLf & "  ")
            builder.Append("          T.TeacherContract AS vwTeacherSession_TeacherContract, " & vbCrLf & "            T")
            builder.Append(".LineManagerContactID AS vwTeacherSession_LineManagerContactID, " & vbCrLf & "            T.")
            builder.Append("LineManager AS vwTeacherSession_LineManager, " & vbCrLf & "            T.TeacherContractDsc ")
            builder.Append("AS vwTeacherSession_TeacherContractDsc, " & vbCrLf & "            T.AllowLiveAccess AS vwTea")
            builder.Append("cherSession_AllowLiveAccess, " & vbCrLf & "            T.LastLoginDateWeb AS vwTeacherSessio")
            builder.Append("n_LastLoginDateWeb, " & vbCrLf & "            T.LastLoginDateMobile AS vwTeacherSession_Last")
            builder.Append("LoginDateMobile, " & vbCrLf & "            T.Archive AS vwTeacherSession_Archive, " & vbCrLf & "        ")
            builder.Append("    T.DBSCheck AS vwTeacherSession_DBSCheck, " & vbCrLf & "            T.DBSCheckSubmit AS v")
            builder.Append("wTeacherSession_DBSCheckSubmit, " & vbCrLf & "            T.DBSCheckRef AS vwTeacherSession_")
            builder.Append("DBSCheckRef, " & vbCrLf & "            T.DiaryUserId AS vwTeacherSession_DiaryUserId, " & vbCrLf & "    ")
            ' The query reads from the store extent ModelsStoreContainer.vwTeacherSessions, which
            ' is the exact key GetView584 returns, so each method's source is the other's target.
            ' Renaming that extent means changing the key in GetView584 and this FROM clause
            ' together. _from0 again closes the inner list without being passed to the
            ' constructor.
            builder.Append("        True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.vwTeacherSessions AS T")
            ' Closes the subquery opened after the constructor and names it T1, the alias every
            ' outer argument in this method is read through.
            builder.Append(vbCrLf & "    ) AS T1")
            ' The returned key Entities.vwTeacherSessions is the same set GetView584 reads FROM.
            ' It must stay in step with that FROM clause, just as this method's FROM must stay in
            ' step with GetView584's key.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("Entities.vwTeacherSessions", builder.ToString)
        End Function

    End Class
End Namespace
