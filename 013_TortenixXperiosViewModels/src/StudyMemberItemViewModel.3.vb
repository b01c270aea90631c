' Exposes, for one study-member list row, a read-only view of a linked activity plan record
' reached through ActivityPlan_ActivityPlanLK. Each value property returns a fixed placeholder
' when IsDesignMode is set, and otherwise reads the lookup with null-propagation, so a missing
' lookup yields Nothing, False or a type default instead of an exception. Each value has a _Label
' property and, for all but the last, a _Visible property. _Label asks the UserGetLabelDsc hook
' first and falls back to a language string. _Visible asks UserCodeCheckVisibility and, when that
' gives no answer, lets ViewMode decide, hiding empty fields only in Simple mode. EndDate also has
' a _Formatted property that follows the same hook-then-fallback order.
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The attribute arguments name a table and a column, and for text fields a MaxLength. Across
    ''' this file the table varies (tblActivityPlan, tblActivity, tblServiceType, tblContact), but
    ''' every value is still read from the same activity plan lookup.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate() As Date?
        Get
            ' The string literal becomes a Date through Visual Basic's implicit conversion. The
            ' designer gets a fixed sample date and never touches the lookup.
            If IsDesignMode Then Return "01-Jan-2000"
            ' A missing lookup propagates Nothing, so the property returns an empty Date? rather
            ' than throwing. Both _Formatted and _Visible depend on that empty case.
            Return ActivityPlan_ActivityPlanLK?.EndDate
        End Get
    End Property
    ''' <summary>
    ''' Gives the end date as display text. A user hook may replace the text entirely; otherwise the
    ''' date is formatted with a fixed day-month-year pattern.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
        Get
            ' Starting from an empty string means a missing date with no hook answer comes back as
            ' "", never Nothing.
            Dim sReturn As String = ""
            ' The hook gets first say. When UserGetFormattedValue reports True, the local is
            ' returned as it stands after the call, and no date formatting happens. Only a False
            ' result falls through to the built-in format.
            If UserGetFormattedValue("ActivityPlan_EndDate", sReturn) = False Then
                ' The HasValue guard skips formatting for a missing date. With an English UI
                ' culture, 5 March 2024 becomes 05-Mar-24. The month abbreviation comes from
                ' CurrentUICulture, not CurrentCulture, so the text follows the interface
                ' language.
                If ActivityPlan_EndDate.HasValue Then sReturn = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
            End If
            Return sReturn
        End Get
    End Property
    ''' <summary>
    ''' Caption for the end date field. A hook-supplied caption wins over the localised default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Label() As String
        Get
            Dim sLabel As String = ""
            ' GetLanguageString is called only when UserGetLabelDsc reports False. It receives the
            ' resource key and the readable text shown here.
            If UserGetLabelDsc("ActivityPlan_EndDate", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Decides in two stages whether the end date field is shown. An explicit hook answer always
    ''' wins; ViewMode is consulted only when the hook leaves it unspecified.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
        Get
            ' The hook is keyed by the property name as a string. Renaming the property does not
            ' change this key unless the literal is edited too.
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified hands the decision to ViewMode. Simple mode hides empty values, and
                ' every other mode shows the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' In Simple mode, a row with no lookup or no end date gets Nothing
                            ' here, so the field is hidden. With a date present, or in any other
                            ' view mode, it shows.
                            Return If(ActivityPlan_EndDate Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only when the hook returns a value other than Hide, Show or Notspecified,
            ' because each of those cases returns. Any such value hides the field.
            Return False
        End Get
    End Property
    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity() As Guid
        Get
            ' A placeholder parsed from a fixed literal, used in design mode only.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Activity is declared as a non-nullable Guid. When the lookup is Nothing, the
            ' propagated Nothing is converted to Guid's default value instead of staying empty.
            Return ActivityPlan_ActivityPlanLK?.Activity
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Activity_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_Activity", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Activity", "Activity")
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields, this field never consults the value itself.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a Case Else branch exists here. With no hook decision the field shows
                    ' in every view mode, Simple included, whatever the lookup holds.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' GroupID is Guid?, unlike Activity. A missing lookup or an unset group stays Nothing,
            ' which the Simple-mode check below relies on.
            Return ActivityPlan_ActivityPlanLK?.GroupID
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_GroupID_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_GroupID", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Example: in Simple mode, a plan with no group gives Nothing, so
                            ' False is returned; a plan with a group gives True.
                            Return If(ActivityPlan_GroupID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable reference like GroupID, so an absent audition and an absent lookup look the same
    ''' to callers.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The value stays Nothing when there is no lookup. This keeps the Simple-mode
            ' emptiness test in ActivityPlan_Audition_Visible meaningful.
            Return ActivityPlan_ActivityPlanLK?.Audition
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Audition_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_Audition", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' The Is Nothing test is made on the nullable Guid. Any assigned
                            ' value, including one parsed from the design literal, counts as
                            ' present and shows the field.
                            Return If(ActivityPlan_Audition Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Another optional Guid reference. It follows the GroupID pattern for value, caption and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null-propagation means the caller cannot tell a missing lookup from a plan without
            ' an event.
            Return ActivityPlan_ActivityPlanLK?.EventID
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EventID_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_EventID", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Hidden in Simple mode only when no event is linked. Hook answers of
                            ' Hide or Show override this.
                            Return If(ActivityPlan_EventID Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' An optional exam session reference, read the same way as the other nullable Guids.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.ExamSession
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ExamSession_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_ExamSession", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' An empty exam session hides the field only in Simple mode; other
                            ' modes show an empty field.
                            Return If(ActivityPlan_ExamSession Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag columns return a plain Boolean, so callers never see a third state.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms() As Boolean
        Get
            If IsDesignMode Then Return False
            ' If(..., False) collapses a missing lookup and an unset value alike to False. The
            ' property never returns Nothing even though the member access is null-propagated.
            Return If(ActivityPlan_ActivityPlanLK?.LinkedToTerms, False)
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' The flag's value plays no part in visibility, so a False flag still shows.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Boolean always has a value, so there is no emptiness check. The field
                        ' shows in any view mode unless the hook hides it.
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' A second plain Boolean flag, coalesced to False exactly like LinkedToTerms.
    ''' </summary>
    <VSEditor("tblActivityPlan", "IgnoreBankHolidays")>
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays() As Boolean
        Get
            If IsDesignMode Then Return False
            ' Without the coalescing, a missing lookup would produce Nothing, which a non-nullable
            ' Boolean return would turn into False anyway. The If keeps that outcome explicit.
            Return If(ActivityPlan_ActivityPlanLK?.IgnoreBankHolidays, False)
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_IgnoreBankHolidays", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_IgnoreBankHolidays_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_IgnoreBankHolidays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid like Activity, so it takes Guid's default value when the lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LedgerCode")>
    Public ReadOnly Property ActivityPlan_LedgerCode() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid's default value is never Nothing, so no caller-side null check is needed here.
            Return ActivityPlan_ActivityPlanLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LedgerCode_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_LedgerCode", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so an unlinked ledger code is still shown in Simple
                    ' mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' VATCode is Guid?, so it can be empty. That is why its Simple-mode branch tests for Nothing,
    ''' unlike LedgerCode.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VATCode")>
    Public ReadOnly Property ActivityPlan_VATCode() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when either the lookup or the VAT code itself is absent.
            Return ActivityPlan_ActivityPlanLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VATCode_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_VATCode", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Example: a plan with no VAT code in Simple mode returns False; any
                            ' assigned code returns True.
                            Return If(ActivityPlan_VATCode Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute points at tblActivity with MaxLength 100, yet the text still comes from the
    ''' activity plan lookup's ActivityDsc member.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc() As String
        Get
            If IsDesignMode Then Return "(ActivityDsc Value)"
            ' Returns Nothing rather than "" when the lookup is missing. Visibility therefore
            ' coalesces before comparing.
            Return ActivityPlan_ActivityPlanLK?.ActivityDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Text fields use an emptiness test in Simple mode rather than Is Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Nothing is coalesced to "" before the comparison, so Nothing and an
                            ' empty description both hide the field in Simple mode. A non-empty
                            ' description such as "Piano" shows it.
                            Return (If(ActivityPlan_ActivityDsc, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This column carries MaxLength 30, shorter than the other description fields in this file.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc() As String
        Get
            If IsDesignMode Then Return "(ActivityGroupDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ActivityGroupDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Same coalesce-then-compare rule as ActivityDsc. A whitespace-only
                            ' group name counts as non-empty and stays visible.
                            Return (If(ActivityPlan_ActivityGroupDsc, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Read from the plan lookup even though the attribute names tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc() As String
        Get
            If IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' In Simple mode, a blank or missing service type hides the field; in
                            ' other modes it shows.
                            Return (If(ActivityPlan_ServiceTypeDsc, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' A small numeric category held as Byte?, so it can be absent.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory() As Byte?
        Get
            ' The integer literal 1 is converted to Byte? implicitly for the design-time sample.
            If IsDesignMode Then Return 1
            Return ActivityPlan_ActivityPlanLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The value is Byte? and may be Nothing, but only Case Else exists. An empty
                    ' category still shows unless the hook hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' A debtor flag taken from tblContact through the plan lookup.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual() As Boolean?
        Get
            If IsDesignMode Then Return False
            ' Unlike LinkedToTerms and IgnoreBankHolidays, no If(..., False) coalescing is
            ' applied. A missing lookup returns Nothing, and callers receive a three-state value.
            Return ActivityPlan_ActivityPlanLK?.DebtorIndividual
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Nothing state is not used for visibility, so the flag shows in Simple
                    ' mode even when unknown.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Debtor name and address fields are plain strings whose MaxLength values come from the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName() As String
        Get
            ' The design placeholder names the field in brackets, so it is visibly not real data.
            If IsDesignMode Then Return "(FirstName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' An empty or missing first name hides the field only in Simple mode.
                            Return (If(ActivityPlan_DebtorFirstName, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same shape as DebtorFirstName: a nullable string, with a coalesced emptiness test for Simple
    ''' mode.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName() As String
        Get
            If IsDesignMode Then Return "(LastName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLastName_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' Nothing and "" behave the same here because of the If coalescing.
                            Return (If(ActivityPlan_DebtorLastName, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' This longer contact name allows 100 characters, against 30 for the split name parts.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName() As String
        Get
            If IsDesignMode Then Return "(ContactName Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorContactName
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorContactName_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorContactName", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' In Simple mode, the contact name is hidden when blank and shown
                            ' otherwise.
                            Return (If(ActivityPlan_DebtorContactName, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Address lines allow 50 characters each per the attribute.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1() As String
        Get
            If IsDesignMode Then Return "(AddressLine1 Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorAddressLine1
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            ' An empty first address line hides the field in Simple mode; other
                            ' view modes always show it.
                            Return (If(ActivityPlan_DebtorAddressLine1, "") <> "")
                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The column, the property and the hook key below all use the spelling DebtorAddressLin2.
    ''' Renaming the property leaves those string literals unchanged unless they are edited too.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2() As String
        Get
            ' Placeholder text shown only while IsDesignMode is set.
            If IsDesignMode Then Return "(AddressLine2 Value)"
            Return ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label() As String
        Get
            Dim sLabel As String = ""
            ' The hook key, the language key and the fallback text all keep the Lin2 spelling of
            ' the property.
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            Return sLabel
        End Get
    End Property
End Class
