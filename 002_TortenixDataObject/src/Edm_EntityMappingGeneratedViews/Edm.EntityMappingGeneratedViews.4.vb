' Supplies ready-made Entity SQL mapping views to Entity Framework through the EntityViewContainer
' base class, so the framework can read view text here instead of deriving it from the mapping at
' run time. Each GetView function returns one pair. The key names an extent, and the value is the
' Entity SQL that rebuilds that extent from the other side of the mapping. Keys under
' ModelsStoreContainer read from the conceptual Entities sets and serve as update views, while
' keys under Entities read from ModelsStoreContainer tables and serve as query views. The
' functions share no state, take no input and may be called in any order.
Namespace Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySets8B179B6267CBC8A16A13A096F04B40971CA18057B8D71A9D5D41473FD886E932
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Returns the update view for the tblDLInvoiceLine store table, built from the conceptual
        ''' tblDLInvoiceLines set. Every function in this class follows one shape. An inner SELECT
        ''' over a single extent renames each column to an alias prefixed with the table name and
        ''' adds a constant True AS _from0. An outer SELECT VALUE then passes those aliases to the
        ''' named type constructor. The _from0 column is selected but never used by the outer
        ''' projection. Being Private, the function is reachable only from inside this class.
        ''' </summary>
        Private Function GetView230() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The "-- Constructing" text is an Entity SQL line comment, so the vbCrLf after it is
            ' what ends the comment; joining the next line onto it would comment out the type
            ' constructor. The constructor takes 16 arguments and binds them by position, not by
            ' name, so their order must follow the member order of Models.Store.tblDLInvoiceLine.
            ' For example, T.GoodsValue is aliased to tblDLInvoiceLine_GoodsValue and becomes the
            ' third argument, after TransID and TransLineNo.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblDLInvoiceLine",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblDLInvoiceLine" & vbCrLf &
                "        [Models.Store.tblDLInvoiceLine](T1.tblDLInvoiceLine_TransID, T1.tblDLInvoiceLine_TransLineNo, T1.tblDLInvoiceLine_GoodsValue, T1.tblDLInvoiceLine_SourceType, T1.tblDLInvoiceLine_SourceID, T1.tblDLInvoiceLine_VATCode, T1.tblDLInvoiceLine_VATRate, T1.tblDLInvoiceLine_VATValue, T1.tblDLInvoiceLine_Narrative, T1.tblDLInvoiceLine_TransLineID, T1.tblDLInvoiceLine_LedgerCodeID, T1.tblDLInvoiceLine_Funding, T1.tblDLInvoiceLine_Department, T1.tblDLInvoiceLine_PupilID, T1.tblDLInvoiceLine_ActivityRate, T1.tblDLInvoiceLine_SchoolID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TransID AS tblDLInvoiceLine_TransID, " & vbCrLf &
                "            T.TransLineNo AS tblDLInvoiceLine_TransLineNo, " & vbCrLf &
                "            T.GoodsValue AS tblDLInvoiceLine_GoodsValue, " & vbCrLf &
                "            T.SourceType AS tblDLInvoiceLine_SourceType, " & vbCrLf &
                "            T.SourceID AS tblDLInvoiceLine_SourceID, " & vbCrLf &
                "            T.VATCode AS tblDLInvoiceLine_VATCode, " & vbCrLf &
                "            T.VATRate AS tblDLInvoiceLine_VATRate, " & vbCrLf &
                "            T.VATValue AS tblDLInvoiceLine_VATValue, " & vbCrLf &
                "            T.Narrative AS tblDLInvoiceLine_Narrative, " & vbCrLf &
                "            T.TransLineID AS tblDLInvoiceLine_TransLineID, " & vbCrLf &
                "            T.LedgerCodeID AS tblDLInvoiceLine_LedgerCodeID, " & vbCrLf &
                "            T.Funding AS tblDLInvoiceLine_Funding, " & vbCrLf &
                "            T.Department AS tblDLInvoiceLine_Department, " & vbCrLf &
                "            T.PupilID AS tblDLInvoiceLine_PupilID, " & vbCrLf &
                "            T.ActivityRate AS tblDLInvoiceLine_ActivityRate, " & vbCrLf &
                "            T.SchoolID AS tblDLInvoiceLine_SchoolID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblDLInvoiceLines AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the update view for the tblResource store table, read from the conceptual
        ''' tblResources set. It carries 29 columns, from ResourceID through Accessories, each
        ''' listed once in the constructor arguments and once in the inner SELECT, in the same order
        ''' in both lists.
        ''' </summary>
        Private Function GetView231() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The text is assembled by a StringBuilder from fixed-width fragments that split
            ' identifiers at arbitrary points. For example, "[Models.Store.tblResourc" followed by
            ' "e](" yields "[Models.Store.tblResource](". Any edit must therefore keep each pair
            ' of neighbouring fragments joining into valid text. The 2617 passed to the
            ' constructor is only an initial capacity: if the text grows past it, the builder
            ' enlarges itself, so a wrong value costs an extra allocation, not a wrong result.
            ' Near the end, one fragment closes with vbCr and the next opens with vbLf, which
            ' together still form a single CRLF.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblResource", New System.Text.StringBuilder(2617).
                Append(vbCrLf & "    SELECT VALUE -- Constructing tblResource" & vbCrLf & "        [Models.Store.tblResourc").
                Append("e](T1.tblResource_ResourceID, T1.tblResource_SerialNo, T1.tblResource_RefID, T1.").
                Append("tblResource_PurchaseDate, T1.tblResource_Model, T1.tblResource_Make, T1.tblResou").
                Append("rce_CurrentValue, T1.tblResource_DisposedOfReason, T1.tblResource_DisposedOfDate").
                Append(", T1.tblResource_Notes, T1.tblResource_ResourceStatus, T1.tblResource_OriginalVa").
                Append("lue, T1.tblResource_Supplier, T1.tblResource_OrderNo, T1.tblResource_SuppliersIn").
                Append("voiceNo, T1.tblResource_ResourceFunction, T1.tblResource_InsuranceValue, T1.tblR").
                Append("esource_InsuranceRef, T1.tblResource_Owner, T1.tblResource_Variation, T1.tblReso").
                Append("urce_LocationSection, T1.tblResource_DateLastTested, T1.tblResource_DateLastStoc").
                Append("kTake, T1.tblResource_ResourceType, T1.tblResource_ResourceLocation, T1.tblResou").
                Append("rce_Archive, T1.tblResource_Barcode, T1.tblResource_Condition, T1.tblResource_Ac").
                Append("cessories)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ResourceID AS tblResource").
                Append("_ResourceID, " & vbCrLf & "            T.SerialNo AS tblResource_SerialNo, " & vbCrLf & "            T.R").
                Append("efID AS tblResource_RefID, " & vbCrLf & "            T.PurchaseDate AS tblResource_PurchaseD").
                Append("ate, " & vbCrLf & "            T.Model AS tblResource_Model, " & vbCrLf & "            T.Make AS tblReso").
                Append("urce_Make, " & vbCrLf & "            T.CurrentValue AS tblResource_CurrentValue, " & vbCrLf & "         ").
                Append("   T.DisposedOfReason AS tblResource_DisposedOfReason, " & vbCrLf & "            T.DisposedO").
                Append("fDate AS tblResource_DisposedOfDate, " & vbCrLf & "            T.Notes AS tblResource_Notes,").
                Append(" " & vbCrLf & "            T.ResourceStatus AS tblResource_ResourceStatus, " & vbCrLf & "            T.O").
                Append("riginalValue AS tblResource_OriginalValue, " & vbCrLf & "            T.Supplier AS tblResour").
                Append("ce_Supplier, " & vbCrLf & "            T.OrderNo AS tblResource_OrderNo, " & vbCrLf & "            T.Sup").
                Append("pliersInvoiceNo AS tblResource_SuppliersInvoiceNo, " & vbCrLf & "            T.ResourceFunct").
                Append("ion AS tblResource_ResourceFunction, " & vbCrLf & "            T.InsuranceValue AS tblResour").
                Append("ce_InsuranceValue, " & vbCrLf & "            T.InsuranceRef AS tblResource_InsuranceRef, " & vbCrLf & " ").
                Append("           T.Owner AS tblResource_Owner, " & vbCrLf & "            T.Variation AS tblResourc").
                Append("e_Variation, " & vbCrLf & "            T.LocationSection AS tblResource_LocationSection, " & vbCrLf & " ").
                Append("           T.DateLastTested AS tblResource_DateLastTested, " & vbCrLf & "            T.DateL").
                Append("astStockTake AS tblResource_DateLastStockTake, " & vbCrLf & "            T.ResourceType AS t").
                Append("blResource_ResourceType, " & vbCrLf & "            T.ResourceLocation AS tblResource_Resourc").
                Append("eLocation, " & vbCrLf & "            T.Archive AS tblResource_Archive, " & vbCrLf & "            T.Barco").
                Append("de AS tblResource_Barcode, " & vbCrLf & "            T.Condition AS tblResource_Condition, " & vbCr).
                Append(vbLf & "            T.Accessories AS tblResource_Accessories, " & vbCrLf & "            True AS _fr").
                Append("om0" & vbCrLf & "        FROM Entities.tblResources AS T" & vbCrLf & "    ) AS T1").
                ToString())
        End Function

        ''' <summary>
        ''' Returns the update view for the tblTeacherPayClaim store table, filled from the
        ''' conceptual tblTeacherPayClaims set with 17 columns. The layout matches the other views,
        ''' so adding a column means inserting it at the same position in both the argument list and
        ''' the inner SELECT.
        ''' </summary>
        Private Function GetView232() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The first column, TeacherPayClaim, shares its name with the table. It is still
            ' prefixed like every other column, giving tblTeacherPayClaim_TeacherPayClaim, so the
            ' alias is unique and passes as the first constructor argument. The pay amounts from
            ' STDPay to VAT sit in positions 6 to 11, between PayClaimProcessed and PayScalePoint.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblTeacherPayClaim",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblTeacherPayClaim" & vbCrLf &
                "        [Models.Store.tblTeacherPayClaim](T1.tblTeacherPayClaim_TeacherPayClaim, T1.tblTeacherPayClaim_SourceType, T1.tblTeacherPayClaim_SourceID, T1.tblTeacherPayClaim_TeacherID, T1.tblTeacherPayClaim_PayClaimProcessed, T1.tblTeacherPayClaim_STDPay, T1.tblTeacherPayClaim_SundryPay, T1.tblTeacherPayClaim_BackPay, T1.tblTeacherPayClaim_SickPay, T1.tblTeacherPayClaim_Expenses, T1.tblTeacherPayClaim_VAT, T1.tblTeacherPayClaim_PayScalePoint, T1.tblTeacherPayClaim_PayScale, T1.tblTeacherPayClaim_Duration, T1.tblTeacherPayClaim_LedgerCode, T1.tblTeacherPayClaim_PayClaimDate, T1.tblTeacherPayClaim_VenueContactID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.TeacherPayClaim AS tblTeacherPayClaim_TeacherPayClaim, " & vbCrLf &
                "            T.SourceType AS tblTeacherPayClaim_SourceType, " & vbCrLf &
                "            T.SourceID AS tblTeacherPayClaim_SourceID, " & vbCrLf &
                "            T.TeacherID AS tblTeacherPayClaim_TeacherID, " & vbCrLf &
                "            T.PayClaimProcessed AS tblTeacherPayClaim_PayClaimProcessed, " & vbCrLf &
                "            T.STDPay AS tblTeacherPayClaim_STDPay, " & vbCrLf &
                "            T.SundryPay AS tblTeacherPayClaim_SundryPay, " & vbCrLf &
                "            T.BackPay AS tblTeacherPayClaim_BackPay, " & vbCrLf &
                "            T.SickPay AS tblTeacherPayClaim_SickPay, " & vbCrLf &
                "            T.Expenses AS tblTeacherPayClaim_Expenses, " & vbCrLf &
                "            T.VAT AS tblTeacherPayClaim_VAT, " & vbCrLf &
                "            T.PayScalePoint AS tblTeacherPayClaim_PayScalePoint, " & vbCrLf &
                "            T.PayScale AS tblTeacherPayClaim_PayScale, " & vbCrLf &
                "            T.Duration AS tblTeacherPayClaim_Duration, " & vbCrLf &
                "            T.LedgerCode AS tblTeacherPayClaim_LedgerCode, " & vbCrLf &
                "            T.PayClaimDate AS tblTeacherPayClaim_PayClaimDate, " & vbCrLf &
                "            T.VenueContactID AS tblTeacherPayClaim_VenueContactID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblTeacherPayClaims AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the update view for the tblUser store table, read from the conceptual tblUsers
        ''' set. It projects 27 columns, from UserID through TelephoneNumber, and uses a
        ''' StringBuilder with an initial capacity of 2554 characters. As with the other views, the
        ''' result is a single string and the capacity does not limit its length.
        ''' </summary>
        Private Function GetView233() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Fragment boundaries fall inside names here too. For example, "(T1.tb" followed by
            ' "lUser_UserID" forms the first argument T1.tblUser_UserID. The constructor list ends
            ' with ")" plus vbCrLf before "FROM (" begins, and the inner SELECT restates the same
            ' 27 columns in the same order. Keeping the two lists aligned column for column is
            ' what makes each alias land in the matching member.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblUser", New System.Text.StringBuilder(2554).
                Append(vbCrLf & "    SELECT VALUE -- Constructing tblUser" & vbCrLf & "        [Models.Store.tblUser](T1.tb").
                Append("lUser_UserID, T1.tblUser_DomainLoginID, T1.tblUser_LoginPassword, T1.tblUser_Ema").
                Append("ilSignature, T1.tblUser_AllowLiveAccess, T1.tblUser_AllowBackOfficeAccess, T1.tb").
                Append("lUser_SecurityLevel, T1.tblUser_ShowTipOfTheDay, T1.tblUser_ShowTaskPane, T1.tbl").
                Append("User_ShowTasksWidth, T1.tblUser_LastDisplayedTip, T1.tblUser_DisplaySettings, T1").
                Append(".tblUser_WidgetsColumn1, T1.tblUser_WidgetsColumn2, T1.tblUser_ShowStartUpHelp, ").
                Append("T1.tblUser_ShowSoftwareUpdateMessage, T1.tblUser_CheckSpellingOnNotes, T1.tblUse").
                Append("r_LastSMSReplyDate, T1.tblUser_Theme, T1.tblUser_LastLoginDateWeb, T1.tblUser_La").
                Append("stLoginDateMobile, T1.tblUser_FailedPasswordAttemptCount, T1.tblUser_PasswordCha").
                Append("ngeRequired, T1.tblUser_IsLockedOut, T1.tblUser_LoginAttempt, T1.tblUser_Archive").
                Append(", T1.tblUser_TelephoneNumber)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.UserID").
                Append(" AS tblUser_UserID, " & vbCrLf & "            T.DomainLoginID AS tblUser_DomainLoginID, " & vbCrLf & "  ").
                Append("          T.LoginPassword AS tblUser_LoginPassword, " & vbCrLf & "            T.EmailSignatu").
                Append("re AS tblUser_EmailSignature, " & vbCrLf & "            T.AllowLiveAccess AS tblUser_AllowLi").
                Append("veAccess, " & vbCrLf & "            T.AllowBackOfficeAccess AS tblUser_AllowBackOfficeAccess").
                Append(", " & vbCrLf & "            T.SecurityLevel AS tblUser_SecurityLevel, " & vbCrLf & "            T.ShowTi").
                Append("pOfTheDay AS tblUser_ShowTipOfTheDay, " & vbCrLf & "            T.ShowTaskPane AS tblUser_Sh").
                Append("owTaskPane, " & vbCrLf & "            T.ShowTasksWidth AS tblUser_ShowTasksWidth, " & vbCrLf & "        ").
                Append("    T.LastDisplayedTip AS tblUser_LastDisplayedTip, " & vbCrLf & "            T.DisplaySetti").
                Append("ngs AS tblUser_DisplaySettings, " & vbCrLf & "            T.WidgetsColumn1 AS tblUser_Widget").
                Append("sColumn1, " & vbCrLf & "            T.WidgetsColumn2 AS tblUser_WidgetsColumn2, " & vbCrLf & "          ").
                Append("  T.ShowStartUpHelp AS tblUser_ShowStartUpHelp, " & vbCrLf & "            T.ShowSoftwareUpda").
                Append("teMessage AS tblUser_ShowSoftwareUpdateMessage, " & vbCrLf & "            T.CheckSpellingOnN").
                Append("otes AS tblUser_CheckSpellingOnNotes, " & vbCrLf & "            T.LastSMSReplyDate AS tblUse").
                Append("r_LastSMSReplyDate, " & vbCrLf & "            T.Theme AS tblUser_Theme, " & vbCrLf & "            T.Last").
                Append("LoginDateWeb AS tblUser_LastLoginDateWeb, " & vbCrLf & "            T.LastLoginDateMobile AS").
                Append(" tblUser_LastLoginDateMobile, " & vbCrLf & "            T.FailedPasswordAttemptCount AS tblU").
                Append("ser_FailedPasswordAttemptCount, " & vbCrLf & "            T.PasswordChangeRequired AS tblUse").
                Append("r_PasswordChangeRequired, " & vbCrLf & "            T.IsLockedOut AS tblUser_IsLockedOut, " & vbCrLf).
                Append("            T.LoginAttempt AS tblUser_LoginAttempt, " & vbCrLf & "            T.Archive AS t").
                Append("blUser_Archive, " & vbCrLf & "            T.TelephoneNumber AS tblUser_TelephoneNumber, " & vbCrLf & "  ").
                Append("          True AS _from0" & vbCrLf & "        FROM Entities.tblUsers AS T" & vbCrLf & "    ) AS T1").
                ToString())
        End Function

        ''' <summary>
        ''' Returns the update view for the tblPublishError store table, read from the conceptual
        ''' tblPublishErrors set. It passes its 10 columns, from PublishErrorID through
        ''' PublishDateTime, straight through by position with only the alias prefix added.
        ''' </summary>
        Private Function GetView234() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The mail columns MailTo, MailCC, MailBCC and MailSubject occupy argument positions 3
            ' to 6. Each is copied from the entity row as is, with no filtering or conversion, so
            ' the store row mirrors the conceptual one column for column.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("ModelsStoreContainer.tblPublishError",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblPublishError" & vbCrLf &
                "        [Models.Store.tblPublishError](T1.tblPublishError_PublishErrorID, T1.tblPublishError_ContactID, T1.tblPublishError_MailTo, T1.tblPublishError_MailCC, T1.tblPublishError_MailBCC, T1.tblPublishError_MailSubject, T1.tblPublishError_FromEmail, T1.tblPublishError_UserID, T1.tblPublishError_ErrorMessage, T1.tblPublishError_PublishDateTime)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.PublishErrorID AS tblPublishError_PublishErrorID, " & vbCrLf &
                "            T.ContactID AS tblPublishError_ContactID, " & vbCrLf &
                "            T.MailTo AS tblPublishError_MailTo, " & vbCrLf &
                "            T.MailCC AS tblPublishError_MailCC, " & vbCrLf &
                "            T.MailBCC AS tblPublishError_MailBCC, " & vbCrLf &
                "            T.MailSubject AS tblPublishError_MailSubject, " & vbCrLf &
                "            T.FromEmail AS tblPublishError_FromEmail, " & vbCrLf &
                "            T.UserID AS tblPublishError_UserID, " & vbCrLf &
                "            T.ErrorMessage AS tblPublishError_ErrorMessage, " & vbCrLf &
                "            T.PublishDateTime AS tblPublishError_PublishDateTime, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM Entities.tblPublishErrors AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblAccountTypes set. The direction is the
        ''' reverse of the views above: it reads the singular store table
        ''' ModelsStoreContainer.tblAccountType and builds Models.tblAccountType entities, without
        ''' the Store segment in the type name.
        ''' </summary>
        Private Function GetView235() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Worked trace of one store row. Its AccountType, AccountDsc and AccountName become
            ' tblAccountType_AccountType, tblAccountType_AccountDsc and
            ' tblAccountType_AccountName. These three aliases feed the three constructor
            ' arguments, so each row yields exactly one entity, and an empty table yields an empty
            ' set.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblAccountTypes",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblAccountTypes" & vbCrLf &
                "        [Models.tblAccountType](T1.tblAccountType_AccountType, T1.tblAccountType_AccountDsc, T1.tblAccountType_AccountName)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.AccountType AS tblAccountType_AccountType, " & vbCrLf &
                "            T.AccountDsc AS tblAccountType_AccountDsc, " & vbCrLf &
                "            T.AccountName AS tblAccountType_AccountName, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblAccountType AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivities set, building one
        ''' Models.tblActivity per row of the store table tblActivity. It carries seven columns,
        ''' from Activity through ReportDiscipline.
        ''' </summary>
        Private Function GetView236() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Archive and LedgerCodeID sit in positions 5 and 6, between DefaultSubject and
            ' ReportDiscipline. Swapping them in only one of the two lists would put each value
            ' into the other member, or fail if their types differ.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivities",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivities" & vbCrLf &
                "        [Models.tblActivity](T1.tblActivity_Activity, T1.tblActivity_ActivityDsc, T1.tblActivity_ActivityGroup, T1.tblActivity_DefaultSubject, T1.tblActivity_Archive, T1.tblActivity_LedgerCodeID, T1.tblActivity_ReportDiscipline)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.Activity AS tblActivity_Activity, " & vbCrLf &
                "            T.ActivityDsc AS tblActivity_ActivityDsc, " & vbCrLf &
                "            T.ActivityGroup AS tblActivity_ActivityGroup, " & vbCrLf &
                "            T.DefaultSubject AS tblActivity_DefaultSubject, " & vbCrLf &
                "            T.Archive AS tblActivity_Archive, " & vbCrLf &
                "            T.LedgerCodeID AS tblActivity_LedgerCodeID, " & vbCrLf &
                "            T.ReportDiscipline AS tblActivity_ReportDiscipline, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivity AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityClassifications set from the store
        ''' table tblActivityClassification. It has three columns: the key, its description and an
        ''' Archive column.
        ''' </summary>
        Private Function GetView237() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor receives the aliases in the order key, description, Archive,
            ' matching the inner SELECT line for line. No row is filtered out, so archived rows
            ' are returned like any other row.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityClassifications",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivityClassifications" & vbCrLf &
                "        [Models.tblActivityClassification](T1.tblActivityClassification_ActivityClassification, T1.tblActivityClassification_ActivityClassificationDsc, T1.tblActivityClassification_Archive)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ActivityClassification AS tblActivityClassification_ActivityClassification, " & vbCrLf &
                "            T.ActivityClassificationDsc AS tblActivityClassification_ActivityClassificationDsc, " & vbCrLf &
                "            T.Archive AS tblActivityClassification_Archive, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivityClassification AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityGroups set from the store table
        ''' tblActivityGroup. It carries seven columns, from ActivityGroup through VATCode.
        ''' </summary>
        Private Function GetView238() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ActivityType and ActivityClassification are copied as plain columns, in positions 3
            ' and 5. The view does no join to the activity type or classification tables, so only
            ' the stored values appear here.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityGroups",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivityGroups" & vbCrLf &
                "        [Models.tblActivityGroup](T1.tblActivityGroup_ActivityGroup, T1.tblActivityGroup_ActivityGroupDsc, T1.tblActivityGroup_ActivityType, T1.tblActivityGroup_ContractType, T1.tblActivityGroup_ActivityClassification, T1.tblActivityGroup_Archive, T1.tblActivityGroup_VATCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ActivityGroup AS tblActivityGroup_ActivityGroup, " & vbCrLf &
                "            T.ActivityGroupDsc AS tblActivityGroup_ActivityGroupDsc, " & vbCrLf &
                "            T.ActivityType AS tblActivityGroup_ActivityType, " & vbCrLf &
                "            T.ContractType AS tblActivityGroup_ContractType, " & vbCrLf &
                "            T.ActivityClassification AS tblActivityGroup_ActivityClassification, " & vbCrLf &
                "            T.Archive AS tblActivityGroup_Archive, " & vbCrLf &
                "            T.VATCode AS tblActivityGroup_VATCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivityGroup AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityPlans set from the store table
        ''' tblActivityPlan. It projects 24 columns, from ActivityPlan through AutoDiarise,
        ''' including the four rate columns ActivityRate1 to ActivityRate4 in positions 14 to 17.
        ''' </summary>
        Private Function GetView239() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The initial builder capacity is 2449 characters. One fragment split crosses the
            ' source name itself: "FROM Model" followed by "sStoreContainer.tblActivityPlan" forms
            ' "FROM ModelsStoreContainer.tblActivityPlan". Breaking that join would make the view
            ' name an extent that the mapping does not contain.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityPlans", New System.Text.StringBuilder(2449).
                Append(vbCrLf & "    SELECT VALUE -- Constructing tblActivityPlans" & vbCrLf & "        [Models.tblActivity").
                Append("Plan](T1.tblActivityPlan_ActivityPlan, T1.tblActivityPlan_CustomerContactID, T1.").
                Append("tblActivityPlan_VenueContactID, T1.tblActivityPlan_ActivityPlanDsc, T1.tblActivi").
                Append("tyPlan_ChargeBasis, T1.tblActivityPlan_StartDate, T1.tblActivityPlan_EndDate, T1").
                Append(".tblActivityPlan_ProvisionType, T1.tblActivityPlan_BillingType, T1.tblActivityPl").
                Append("an_Activity, T1.tblActivityPlan_PublishOnLine, T1.tblActivityPlan_Frequency, T1.").
                Append("tblActivityPlan_CustomerOrderNo, T1.tblActivityPlan_ActivityRate1, T1.tblActivit").
                Append("yPlan_ActivityRate2, T1.tblActivityPlan_ActivityRate3, T1.tblActivityPlan_Activi").
                Append("tyRate4, T1.tblActivityPlan_Notes, T1.tblActivityPlan_YearGroup, T1.tblActivityP").
                Append("lan_GroupID, T1.tblActivityPlan_Allowance, T1.tblActivityPlan_PupilActivity, T1.").
                Append("tblActivityPlan_CourseModuleID, T1.tblActivityPlan_AutoDiarise)" & vbCrLf & "    FROM (" & vbCrLf & "   ").
                Append("     SELECT " & vbCrLf & "            T.ActivityPlan AS tblActivityPlan_ActivityPlan, " & vbCrLf & "    ").
                Append("        T.CustomerContactID AS tblActivityPlan_CustomerContactID, " & vbCrLf & "            ").
                Append("T.VenueContactID AS tblActivityPlan_VenueContactID, " & vbCrLf & "            T.ActivityPlan").
                Append("Dsc AS tblActivityPlan_ActivityPlanDsc, " & vbCrLf & "            T.ChargeBasis AS tblActivi").
                Append("tyPlan_ChargeBasis, " & vbCrLf & "            T.StartDate AS tblActivityPlan_StartDate, " & vbCrLf & "  ").
                Append("          T.EndDate AS tblActivityPlan_EndDate, " & vbCrLf & "            T.ProvisionType AS").
                Append(" tblActivityPlan_ProvisionType, " & vbCrLf & "            T.BillingType AS tblActivityPlan_B").
                Append("illingType, " & vbCrLf & "            T.Activity AS tblActivityPlan_Activity, " & vbCrLf & "            ").
                Append("T.PublishOnLine AS tblActivityPlan_PublishOnLine, " & vbCrLf & "            T.Frequency AS t").
                Append("blActivityPlan_Frequency, " & vbCrLf & "            T.CustomerOrderNo AS tblActivityPlan_Cus").
                Append("tomerOrderNo, " & vbCrLf & "            T.ActivityRate1 AS tblActivityPlan_ActivityRate1, " & vbCrLf).
                Append("            T.ActivityRate2 AS tblActivityPlan_ActivityRate2, " & vbCrLf & "            T.Ac").
                Append("tivityRate3 AS tblActivityPlan_ActivityRate3, " & vbCrLf & "            T.ActivityRate4 AS t").
                Append("blActivityPlan_ActivityRate4, " & vbCrLf & "            T.Notes AS tblActivityPlan_Notes, " & vbCrLf).
                Append("            T.YearGroup AS tblActivityPlan_YearGroup, " & vbCrLf & "            T.GroupID AS").
                Append(" tblActivityPlan_GroupID, " & vbCrLf & "            T.Allowance AS tblActivityPlan_Allowance").
                Append(", " & vbCrLf & "            T.PupilActivity AS tblActivityPlan_PupilActivity, " & vbCrLf & "            ").
                Append("T.CourseModuleID AS tblActivityPlan_CourseModuleID, " & vbCrLf & "            T.AutoDiarise ").
                Append("AS tblActivityPlan_AutoDiarise, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM Model").
                Append("sStoreContainer.tblActivityPlan AS T" & vbCrLf & "    ) AS T1").
                ToString())
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityRateCharges set from the store
        ''' table tblActivityRateCharge. It carries 23 columns: five leading columns, from
        ''' ActivityRateCharge through Funding, then nine band pairs.
        ''' </summary>
        Private Function GetView240() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The band columns alternate Range then Charge for bands 1 to 9, so Band1Range is
            ' argument 6, Band1Charge is argument 7, and Band9Charge is argument 23. The inner
            ' SELECT keeps the same alternation, and a band added or removed must be changed in
            ' both lists as a pair. The builder starts with a capacity of 2597 characters.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityRateCharges", New System.Text.StringBuilder(2597).
                Append(vbCrLf & "    SELECT VALUE -- Constructing tblActivityRateCharges" & vbCrLf & "        [Models.tblAc").
                Append("tivityRateCharge](T1.tblActivityRateCharge_ActivityRateCharge, T1.tblActivityRat").
                Append("eCharge_ActivityRate, T1.tblActivityRateCharge_DDRate, T1.tblActivityRateCharge_").
                Append("EffectiveDate, T1.tblActivityRateCharge_Funding, T1.tblActivityRateCharge_Band1R").
                Append("ange, T1.tblActivityRateCharge_Band1Charge, T1.tblActivityRateCharge_Band2Range,").
                Append(" T1.tblActivityRateCharge_Band2Charge, T1.tblActivityRateCharge_Band3Range, T1.t").
                Append("blActivityRateCharge_Band3Charge, T1.tblActivityRateCharge_Band4Range, T1.tblAct").
                Append("ivityRateCharge_Band4Charge, T1.tblActivityRateCharge_Band5Range, T1.tblActivity").
                Append("RateCharge_Band5Charge, T1.tblActivityRateCharge_Band6Range, T1.tblActivityRateC").
                Append("harge_Band6Charge, T1.tblActivityRateCharge_Band7Range, T1.tblActivityRateCharge").
                Append("_Band7Charge, T1.tblActivityRateCharge_Band8Range, T1.tblActivityRateCharge_Band").
                Append("8Charge, T1.tblActivityRateCharge_Band9Range, T1.tblActivityRateCharge_Band9Char").
                Append("ge)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.ActivityRateCharge AS tblActivit").
                Append("yRateCharge_ActivityRateCharge, " & vbCrLf & "            T.ActivityRate AS tblActivityRateC").
                Append("harge_ActivityRate, " & vbCrLf & "            T.DDRate AS tblActivityRateCharge_DDRate, " & vbCrLf & "  ").
                Append("          T.EffectiveDate AS tblActivityRateCharge_EffectiveDate, " & vbCrLf & "            ").
                Append("T.Funding AS tblActivityRateCharge_Funding, " & vbCrLf & "            T.Band1Range AS tblAct").
                Append("ivityRateCharge_Band1Range, " & vbCrLf & "            T.Band1Charge AS tblActivityRateCharge").
                Append("_Band1Charge, " & vbCrLf & "            T.Band2Range AS tblActivityRateCharge_Band2Range, " & vbCrLf).
                Append("            T.Band2Charge AS tblActivityRateCharge_Band2Charge, " & vbCrLf & "            T.").
                Append("Band3Range AS tblActivityRateCharge_Band3Range, " & vbCrLf & "            T.Band3Charge AS t").
                Append("blActivityRateCharge_Band3Charge, " & vbCrLf & "            T.Band4Range AS tblActivityRateC").
                Append("harge_Band4Range, " & vbCrLf & "            T.Band4Charge AS tblActivityRateCharge_Band4Char").
                Append("ge, " & vbCrLf & "            T.Band5Range AS tblActivityRateCharge_Band5Range, " & vbCrLf & "          ").
                Append("  T.Band5Charge AS tblActivityRateCharge_Band5Charge, " & vbCrLf & "            T.Band6Range").
                Append(" AS tblActivityRateCharge_Band6Range, " & vbCrLf & "            T.Band6Charge AS tblActivity").
                Append("RateCharge_Band6Charge, " & vbCrLf & "            T.Band7Range AS tblActivityRateCharge_Band").
                Append("7Range, " & vbCrLf & "            T.Band7Charge AS tblActivityRateCharge_Band7Charge, " & vbCrLf & "    ").
                Append("        T.Band8Range AS tblActivityRateCharge_Band8Range, " & vbCrLf & "            T.Band8C").
                Append("harge AS tblActivityRateCharge_Band8Charge, " & vbCrLf & "            T.Band9Range AS tblAct").
                Append("ivityRateCharge_Band9Range, " & vbCrLf & "            T.Band9Charge AS tblActivityRateCharge").
                Append("_Band9Charge, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM ModelsStoreContainer.tb").
                Append("lActivityRateCharge AS T" & vbCrLf & "    ) AS T1").
                ToString())
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityRateRuleResults set from the store
        ''' table tblActivityRateRuleResult. It has eight columns, from ActivityRateRuleResult
        ''' through InvoiceId.
        ''' </summary>
        Private Function GetView241() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' PupilId and InvoiceId keep their mixed-case spelling in both the store column and
            ' the alias. Entity SQL must name them exactly as the mapping declares them.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityRateRuleResults",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivityRateRuleResults" & vbCrLf &
                "        [Models.tblActivityRateRuleResult](T1.tblActivityRateRuleResult_ActivityRateRuleResult, T1.tblActivityRateRuleResult_BillingPeriod, T1.tblActivityRateRuleResult_RecordType, T1.tblActivityRateRuleResult_RecordID, T1.tblActivityRateRuleResult_PupilId, T1.tblActivityRateRuleResult_ActivityRateShortDsc, T1.tblActivityRateRuleResult_ActivityRate, T1.tblActivityRateRuleResult_InvoiceId)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ActivityRateRuleResult AS tblActivityRateRuleResult_ActivityRateRuleResult, " & vbCrLf &
                "            T.BillingPeriod AS tblActivityRateRuleResult_BillingPeriod, " & vbCrLf &
                "            T.RecordType AS tblActivityRateRuleResult_RecordType, " & vbCrLf &
                "            T.RecordID AS tblActivityRateRuleResult_RecordID, " & vbCrLf &
                "            T.PupilId AS tblActivityRateRuleResult_PupilId, " & vbCrLf &
                "            T.ActivityRateShortDsc AS tblActivityRateRuleResult_ActivityRateShortDsc, " & vbCrLf &
                "            T.ActivityRate AS tblActivityRateRuleResult_ActivityRate, " & vbCrLf &
                "            T.InvoiceId AS tblActivityRateRuleResult_InvoiceId, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivityRateRuleResult AS T" & vbCrLf &
                "    ) AS T1")
        End Function

        ''' <summary>
        ''' Returns the query view for the conceptual tblActivityTypes set from the store table
        ''' tblActivityType. With only two columns, the key and its description, it is the smallest
        ''' view in this class.
        ''' </summary>
        Private Function GetView242() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Both columns pass through unchanged, with the same prefixed-alias and _from0 shape
            ' as every other view, so each store row maps to one Models.tblActivityType entity.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("Entities.tblActivityTypes",
                vbCrLf &
                "    SELECT VALUE -- Constructing tblActivityTypes" & vbCrLf &
                "        [Models.tblActivityType](T1.tblActivityType_ActivityType, T1.tblActivityType_ActivityTypeDsc)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ActivityType AS tblActivityType_ActivityType, " & vbCrLf &
                "            T.ActivityTypeDsc AS tblActivityType_ActivityTypeDsc, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM ModelsStoreContainer.tblActivityType AS T" & vbCrLf &
                "    ) AS T1")
        End Function

    End Class

End Namespace
