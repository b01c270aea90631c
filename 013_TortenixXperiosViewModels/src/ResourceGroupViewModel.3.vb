' Exposes read-only, binding-ready views of two records that this view model holds: the
' activity-rate record in ActivityRate_ActivityRateLK and the ledger-code record in
' LedgerCode_LedgerCodeLK. Each column follows the same pattern. A value property returns fixed
' sample data in design mode and otherwise reads the record, with a null-safe fallback. Companion
' properties, named by suffix, supply display text (_Formatted), a caption (_Label) and a
' show/hide decision (_Visible). Each companion first asks a user hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility), keyed by the full property name, and builds its own
' default only when the hook declines. Every member is a getter, so nothing here writes to either
' record.
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Partial Public Class ResourceGroupViewModel

#Region "Activity Rate Properties"


    #Region "tblActivityRate  ContactTimeBand1Duration"

    ''' <summary>
    ''' The attribute ties this property to column ContactTimeBand1Duration of tblActivityRate.
    ''' Every value property below is tagged the same way, and the text columns also carry
    ''' MaxLength.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            ' In the designer a constant 1 is returned without touching the record, so bound
            ' controls show a non-empty sample when no record is loaded.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The ?. operator yields a nullable Single, so when no activity-rate record is held
            ' the If() falls back to 0.0F. A stored 0 and a missing record therefore read the same
            ' to every companion property.
            Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Duration, 0.0F)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the duration. The formatted-value hook wins; otherwise the number is
    ''' rendered with the current culture's default Single formatting, e.g. 1.5 shows as "1.5" under
    ''' en-US and "1,5" under de-DE.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim sResult As String = ""
            ' When the hook returns True, whatever sResult then holds is returned untouched. Only
            ' on False is the default text built, so a hook overrides a single field by answering
            ' for this exact key string.
            If Me.UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", sResult) = False Then
                sResult = String.Format("{0}", Me.ActivityRate_ContactTimeBand1Duration)
            End If
            Return sResult
        End Get
    End Property

    ''' <summary>
    ''' The caption is resolved in two steps: first the per-property label hook, keyed with the
    ''' ActivityRate_ prefix, then the language table, keyed by the bare column name
    ''' "ContactTimeBand1Duration" with the English caption passed as the second argument.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            ' Visibility is decided in tiers. An explicit Hide or Show from the hook wins
            ' outright. Notspecified falls through to the built-in rule. Any other value the hook
            ' returns reaches the final Return False.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' For a Single, comparing with Nothing compares with 0. In View mode a
                        ' zero duration hides the field, and so does the 0 fallback when no record
                        ' is held. In any other ViewMode the field is shown whatever its value.
                        If Me.ActivityRate_ContactTimeBand1Duration = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  ContactTimeBand2Duration"

    ''' <summary>
    ''' Band 2 mirrors band 1 exactly. It reads ContactTimeBand2Duration from the same record, with
    ''' the same design sample of 1, the same 0.0F fallback, default number formatting and View-mode
    ''' zero rule.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeBand2Duration, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", sResult) = False Then
                sResult = String.Format("{0}", Me.ActivityRate_ContactTimeBand2Duration)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' As with band 1, View mode hides the field when the duration is 0 or no
                        ' activity-rate record is held. A value such as 0.5 keeps it visible.
                        If Me.ActivityRate_ContactTimeBand2Duration = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  OfferInstallments"

    <Core.VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so the designer sample for
            ' this flag is unchecked rather than checked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' A missing record reads as False, indistinguishable from a stored False. The flag has
            ' no formatted companion; bound controls use the Boolean directly.
            Return If(Me.ActivityRate_ActivityRateLK?.OfferInstallments, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim sResult As String = ""
            ' The hook key carries the ActivityRate_ prefix, while the language key passed below
            ' is just "OfferInstallments".
            If Me.UserGetLabelDsc("ActivityRate_OfferInstallments", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the result is True whether or not ViewMode is View; the
                    ' inner Select leaves the outcome unchanged. Unlike the numeric and text
                    ' fields, a False flag therefore stays visible in View mode.
                    Select Case Me.ViewMode
                        Case ViewModes.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  FreePeriods"

    ''' <summary>
    ''' MaxLength 1 fits the single-letter codes that ActivityRate_FreePeriods_Formatted translates
    ''' into text.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' The design sample "A" makes the designer show "Academic Year" through the formatted
            ' property below.
            If Bootstrapper.IsDesignMode Then Return "A"
            ' With no record held this returns Nothing rather than an empty string. The formatted
            ' and visibility properties below treat Nothing and "" alike.
            Return Me.ActivityRate_ActivityRateLK?.FreePeriods
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            'Formated as selected item text is avalible
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_FreePeriods", sResult) = False Then
                ' The Is Nothing check sends a missing record down the empty-text path before the
                ' Select, which would otherwise have to compare a null string.
                If Me.ActivityRate_FreePeriods Is Nothing Then
                    sResult = ""
                Else
                    ' Each case returns straight out of the getter and bypasses sResult. The texts
                    ' are fixed English rather than looked up through XperiosLanguage as the
                    ' captions are. An empty string or any code other than A, N, T and Y gives "".
                    Select Case Me.ActivityRate_FreePeriods
                        Case "A" : Return "Academic Year"
                        Case "N" : Return "None"
                        Case "T" : Return "Term"
                        Case "Y" : Return "Year"
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_FreePeriods", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' Comparing a String with Nothing uses Visual Basic string comparison,
                        ' where Nothing equals "". In View mode the field therefore hides both
                        ' when no record is held and when the stored code is empty.
                        If Me.ActivityRate_FreePeriods = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' There is one switch for each of the four codes mapped above (A, N, T, Y), keyed by the
    ''' property name plus the option name. Unlike the field-level rule, these ignore ViewMode and
    ''' the current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' With no hook decision the option is shown. Only an explicit Hide removes it, and
                ' an unrecognised hook result falls to the final Return False.
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
#End Region
    #Region "tblActivityRate  OfferTermBreakStart"

    ''' <summary>
    ''' Same flag pattern as OfferInstallments. The designer and a missing record both give False,
    ''' and with no hook decision the flag is visible in every ViewMode.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return If(Me.ActivityRate_ActivityRateLK?.OfferTermBreakStart, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_OfferTermBreakStart", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other flags, both branches under Notspecified return True, so
                    ' View mode does not hide a False value.
                    Select Case Me.ViewMode
                        Case ViewModes.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  OfferDelivery"

    <Core.VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' OfferDelivery follows the same flag rules: False when no record is held, False as
            ' the design sample.
            Return If(Me.ActivityRate_ActivityRateLK?.OfferDelivery, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_OfferDelivery", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The View branch and the fall-through both return True, so only the hook can
                    ' hide this flag.
                    Select Case Me.ViewMode
                        Case ViewModes.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  RequestDeposit"

    <Core.VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' RequestDeposit reads False when the activity-rate record is absent, matching a
            ' stored False.
            Return If(Me.ActivityRate_ActivityRateLK?.RequestDeposit, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_RequestDeposit", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other flags, this inner Select has no effect on the outcome;
                    ' Notspecified always shows the field.
                    Select Case Me.ViewMode
                        Case ViewModes.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  DiscountIfPupilInCentreTuition"

    <Core.VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design sample of 1 displays through the P2 format below as 100.00 percent.
            ' Separators and the position of the percent sign follow the current culture.
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", sResult) = False Then
                ' "P2" multiplies by 100 and keeps two decimals, e.g. 0.125 shows as "12.50%"
                ' under en-US. A stored 12.5 would display as "1,250.00%", so this format reads
                ' the column as a fraction.
                sResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInCentreTuition)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' In View mode a 0 discount, or a missing record, hides the field. A
                        ' discount such as 0.05 (shown as 5.00%) keeps it visible.
                        If Me.ActivityRate_DiscountIfPupilInCentreTuition = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  DiscountIfPupilInDirectSchoolTuition"

    ''' <summary>
    ''' The direct-school discount shares the in-centre discount's rules: design sample 1, 0.0F
    ''' fallback, P2 display and hiding at zero in View mode.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", sResult) = False Then
                ' For example, 0.1 displays as "10.00%" under en-US, and the 0.0F fallback
                ' displays as "0.00%" even when no record is held.
                sResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  DiscountIfPupilInIndirectSchoolTuition"

    ''' <summary>
    ''' The indirect-school discount uses the same source record, P2 formatting and View-mode zero
    ''' rule as the two discounts above.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", sResult) = False Then
                sResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' Zero, whether stored or from the fallback, hides this field in View
                        ' mode. Outside View mode it is always shown unless the hook says Hide.
                        If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  DiscountIfPupilInGroup"

    ''' <summary>
    ''' The group discount repeats the discount pattern. Its value is read from the same
    ''' activity-rate record and displayed as a two-decimal percentage.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(Me.ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", sResult) = False Then
                sResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInGroup)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' As with the other discounts, only a nonzero value stays visible in View
                        ' mode when the hook does not decide.
                        If Me.ActivityRate_DiscountIfPupilInGroup = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblActivityRate  BillingMethod"

    ''' <summary>
    ''' BillingMethod is a one-letter code column. Only D and S are translated into text by the
    ''' formatted property.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            ' The design sample "D" makes the designer show "Diary".
            If Bootstrapper.IsDesignMode Then Return "D"
            Return Me.ActivityRate_ActivityRateLK?.BillingMethod
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            'Formated as selected item text is avalible
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("ActivityRate_BillingMethod", sResult) = False Then
                If Me.ActivityRate_BillingMethod Is Nothing Then
                    sResult = ""
                Else
                    ' D gives "Diary" and S gives "Schedule", returned directly. An empty string
                    ' or any other code gives "", and a missing record gives "" through the
                    ' Nothing check above.
                    Select Case Me.ActivityRate_BillingMethod
                        Case "D" : Return "Diary"
                        Case "S" : Return "Schedule"
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_BillingMethod", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' The string comparison treats Nothing and "" as equal, so View mode hides
                        ' the field when no code is stored or no record is held.
                        If Me.ActivityRate_BillingMethod = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' These are per-option switches for the two billing codes. With no hook decision each option
    ''' is shown, whatever the ViewMode or the current code.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook removes the Schedule option; Notspecified keeps
            ' it.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property
#End Region
    #Region "tblActivityRate  Archive"


    ''' <summary>
    ''' The Archive column has only a caption and a visibility switch in this class. The caption
    ''' falls back to the language key "Archive" with the same English text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("ActivityRate_Archive", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the Boolean flags, both branches under Notspecified return True, so
                    ' Archive is hidden only by an explicit Hide from the hook.
                    Select Case Me.ViewMode
                        Case ViewModes.View
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
#End Region

#Region "Ledger Code Properties"
    #Region "tblLedgerCode  LedgerCodeDsc"

    ''' <summary>
    ''' The ledger-code properties read the separate record held in LedgerCode_LedgerCodeLK,
    ''' independent of the activity-rate record. A missing ledger record yields Nothing for the text
    ''' columns and 0 for the type.
    ''' </summary>
    <Core.VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' In the designer the placeholder shows the column name in brackets, which keeps the
            ' bound control visibly populated.
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeDsc
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeDsc", sResult) = False Then
                ' The hook key is "LedgerCode_LedgerCodeDsc" while the language key is
                ' "LedgerCodeDsc". The English fallback caption is shorter than the column name.
                sResult = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' Because String comparison treats Nothing as "", an empty description or
                        ' a missing ledger record hides the field in View mode.
                        If Me.LedgerCode_LedgerCodeDsc = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblLedgerCode  LedgerCodeRef"

    <Core.VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            ' With no ledger record held this returns Nothing, which the visibility rule below
            ' treats as empty.
            Return Me.LedgerCode_LedgerCodeLK?.LedgerCodeRef
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeRef", sResult) = False Then
                sResult = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.View Then
                        ' Same View-mode rule as the description: the field is hidden when the
                        ' reference is Nothing or "", and shown in other modes.
                        If Me.LedgerCode_LedgerCodeRef = Nothing Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region
    #Region "tblLedgerCode  LedgerCodeType"

    <Core.VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' The design sample 10 maps to "Asset" in the formatted property, so the designer
            ' shows a readable type.
            If Bootstrapper.IsDesignMode Then Return 10
            ' A missing ledger record gives 0, which matches no case in the formatted property and
            ' therefore displays as "".
            Return If(Me.LedgerCode_LedgerCodeLK?.LedgerCodeType, 0)
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            'Formated as selected item text is avalible
            Dim sResult As String = ""
            If Me.UserGetFormattedValue("LedgerCode_LedgerCodeType", sResult) = False Then
                ' Only 10 ("Asset") and 60 ("Income") are translated, and they return directly.
                ' Any other integer, including the 0 fallback, leaves the Select and ends with
                ' sResult set to "". No Nothing check is needed because the value is a
                ' non-nullable Integer.
                Select Case Me.LedgerCode_LedgerCodeType
                    Case 10 : Return "Asset"
                    Case 60 : Return "Income"
                End Select
                sResult = ""
            End If
            Return sResult
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim sResult As String = ""
            If Me.UserGetLabelDsc("LedgerCode_LedgerCodeType", sResult) = False Then
                ' The caption comes from the label hook first, then the language key
                ' "LedgerCodeType", with "Ledger Code Type" as the English text passed in.
                sResult = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            End If
            Return sResult
        End Get
    End Property

#End Region
#End Region

End Class
