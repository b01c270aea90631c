' Exposes read-only display data for a prospectus item, drawn from two activity rate lookups:
' ActivityRate1_ActivityRateLK supplies discounts, billing method and archive, and
' ActivityRate2_ActivityRateLK supplies description, rate type, charge basis and plan type. Most
' fields follow the same set of getters: a value read from the lookup (or a fixed sample in design
' mode), formatted text, a label and a visibility flag. Each formatted, label and visibility
' getter first asks a user hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility)
' under the field's key, and the built-in rule runs only when the hook declines. Single-letter
' code fields are decoded to display text and also get one visibility property per option. Nothing
' is cached, so every read recomputes from the current lookup and ViewMode.
Imports System.Text.Encodings.Web
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    'tblActivityRate
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get


            ' Visibility is resolved in priority order: a hook answer of Hide or Show wins
            ' outright, and only Notspecified falls through to the built-in rule.
            Select Case UserCodeCheckVisibility("ActivityRate1_DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Outside Create mode the field is shown whatever its value, so viewing or
                    ' editing an existing item always displays it, even with an empty discount.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' Comparing a Single with Nothing compares it with 0, so in Create mode a zero
                    ' discount and a missing lookup both hide the field; for example, 0.1 shows it
                    ' and 0 hides it.
                    If ActivityRate1_DiscountIfPupilInCentreTuition = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            ' Reached only when the hook returns a member other than the three handled ones, in
            ' which case the field is hidden.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Direct school tuition discount of the first activity rate lookup; the attribute binds the
    ''' property to the tblActivityRate column of the same name.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInDirectSchoolTuition As Single
        Get


            ' Design mode returns a fixed sample of 1 so the field shows populated without a
            ' lookup; through the P2 format below it reads as 100.00%.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate1_ActivityRateLK
                ' Returning Nothing from a Single property yields 0, so callers cannot tell a
                ' missing lookup from a stored zero discount.
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.DiscountIfPupilInDirectSchoolTuition
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' uf starts empty and is returned only when the hook reports True, so a hook can replace the
    ''' built-in text, including with an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate1_DiscountIfPupilInDirectSchoolTuition", uf) Then Return uf

            ' P2 multiplies by 100 and keeps two decimals using the current culture, so a stored
            ' fraction of 0.125 shows as 12.50%, and a missing lookup (value 0) shows as 0.00%.
            Return String.Format("{0:P2}", ActivityRate1_DiscountIfPupilInDirectSchoolTuition)

        End Get
    End Property
    ''' <summary>
    ''' Caption for the direct school tuition discount, overridable by the label hook under the full
    ''' prefixed key.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate1_DiscountIfPupilInDirectSchoolTuition", uf) Then Return uf

            ' The language lookup uses the column name without the ActivityRate1_ prefix, with
            ' English text as the fallback, so this caption shares its translation with any other
            ' field that uses the same key.
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")

        End Get
    End Property
    ''' <summary>
    ''' The hook is consulted under the same key string the label and formatted getters use, so one
    ''' key controls all three for this field.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' In Create mode a 0 discount hides the field, which also covers a missing
                    ' ActivityRate1_ActivityRateLK because that yields 0.
                    If ActivityRate1_DiscountIfPupilInDirectSchoolTuition = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Indirect school tuition discount from the same first lookup, with the same design sample of
    ''' 1 and the same Nothing-becomes-0 behaviour as the direct tuition discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInIndirectSchoolTuition As Single
        Get


            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate1_ActivityRateLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.DiscountIfPupilInIndirectSchoolTuition
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate1_DiscountIfPupilInIndirectSchoolTuition", uf) Then Return uf

            ' Values are fractions, not whole percentages: 0.05 displays as 5.00%, while a stored
            ' 5 would display as 500.00%.
            Return String.Format("{0:P2}", ActivityRate1_DiscountIfPupilInIndirectSchoolTuition)

        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate1_DiscountIfPupilInIndirectSchoolTuition", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")

        End Get
    End Property
    ''' <summary>
    ''' Apart from its key, this is the same rule as the other discount visibilities: shown outside
    ''' Create mode, and in Create mode hidden when the discount is 0.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    If ActivityRate1_DiscountIfPupilInIndirectSchoolTuition = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Group discount of the first activity rate lookup, read the same way as the tuition
    ''' discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInGroup As Single
        Get


            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate1_ActivityRateLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.DiscountIfPupilInGroup
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInGroup_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate1_DiscountIfPupilInGroup", uf) Then Return uf

            ' A design-mode read formats the sample 1 as 100.00% unless the hook supplies other
            ' text.
            Return String.Format("{0:P2}", ActivityRate1_DiscountIfPupilInGroup)

        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInGroup_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate1_DiscountIfPupilInGroup", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")

        End Get
    End Property
    ''' <summary>
    ''' The hook key is ActivityRate1_DiscountIfPupilInGroup; a Show answer displays the field even
    ''' in Create mode with a zero discount.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInGroup_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' As with the other Single discounts, a 0 group discount in Create mode hides
                    ' the field.
                    If ActivityRate1_DiscountIfPupilInGroup = Nothing Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' One-letter billing method code of the first lookup; MaxLength 1 in the attribute matches the
    ''' single-character codes decoded by the formatted property.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate1_BillingMethod As String
        Get


            If Bootstrapper.IsDesignMode Then
                ' The design sample D is one of the decoded codes, so at design time the formatted
                ' text shows Diary.
                Return "D"
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate1_ActivityRateLK
                If obj Is Nothing Then
                    ' Unlike the Single properties, a missing lookup here yields a real Nothing
                    ' string rather than a default value.
                    Return Nothing
                Else
                    Return obj.BillingMethod
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate1_BillingMethod_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate1_BillingMethod", uf) Then Return uf

            ' A Nothing code returns empty text before the Select runs, so the formatted result is
            ' never Nothing when the hook declines.
            If ActivityRate1_BillingMethod Is Nothing Then Return ""

            ' Only the exact codes D and S decode; any other value returns empty text, so a new
            ' billing method letter needs its own Case here to display.
            Select Case ActivityRate1_BillingMethod
                Case "D" : Return "Diary"
                Case "S" : Return "Schedule"
                Case Else : Return ""
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The caption falls back to the language key BillingMethod when the label hook does not
    ''' answer.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_BillingMethod_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate1_BillingMethod", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")

        End Get
    End Property
    ''' <summary>
    ''' When the hook does not specify, the billing method field shows in every mode except Create,
    ''' where it depends on the code being present.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_BillingMethod_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' In Visual Basic string comparison Nothing equals "", so in Create mode the
                    ' field hides both for an empty code and for a missing lookup.
                    If ActivityRate1_BillingMethod = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Diary option: unlike the field's own visibility, it ignores ViewMode and
    ''' the current code and is shown unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_BillingMethod_Diary_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' With no hook answer, the option is always offered.
                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The Schedule option follows the same default-shown rule, keyed by the field key plus the
    ''' _Schedule suffix.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_BillingMethod_Schedule_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' The caption uses the bare language key Archive, so it shares a translation with any other
    ''' field that uses that key.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Archive_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate1_Archive", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")

        End Get
    End Property
    ''' <summary>
    ''' Archive visibility is keyed by ActivityRate1_Archive, so a hook can still hide or force it.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Archive_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Both branches return True, so without a hook answer the archive field shows
                    ' in every view mode, including Create, whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Description of the second rate, read through ActivityRate2_ActivityRateLK rather than the
    ''' ActivityRate1_ lookup used above; the attribute caps it at 500 characters.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate2_ActivityRateDsc As String
        Get


            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder names the column so a layout shows where the text
                ' will appear without real data.
                Return "(ActivityRateDsc Value)"
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate2_ActivityRateLK
                If obj Is Nothing Then
                    ' A missing second lookup yields Nothing, which the visibility check below
                    ' treats the same as an empty description.
                    Return Nothing
                Else
                    Return obj.ActivityRateDsc
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The label hook is asked under the ActivityRate2_-prefixed key, separate from any
    ''' ActivityRate1_ field.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateDsc_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate2_ActivityRateDsc", uf) Then Return uf

            ' The fallback caption is "Activity Rate" rather than the column name, so the language
            ' key and its default English text differ here.
            Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")

        End Get
    End Property
    ''' <summary>
    ''' The description has no formatted getter, so display code uses the raw value directly.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateDsc_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' In Create mode an empty or missing description hides the field; in other
                    ' modes it shows regardless.
                    If ActivityRate2_ActivityRateDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' One-letter type code of the second rate, limited to one character by the attribute.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate2_ActivityRateType As String
        Get


            If Bootstrapper.IsDesignMode Then
                ' The design sample D decodes to Pupil Billed Tuition Charge, so the designer sees
                ' a realistic label.
                Return "D"
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate2_ActivityRateLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.ActivityRateType
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate2_ActivityRateType_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate2_ActivityRateType", uf) Then Return uf

            ' Guarding Nothing first keeps the Select from running on a missing lookup and
            ' guarantees a non-null result.
            If ActivityRate2_ActivityRateType Is Nothing Then Return ""

            ' Five codes decode; any other value, including an empty string, returns empty text.
            Select Case ActivityRate2_ActivityRateType
                Case "D" : Return "Pupil Billed Tuition Charge"
                Case "G" : Return "Group Membership Charge"
                Case "H" : Return "Hire Charge"
                Case "S" : Return "School Billed Tuition Charge"
                Case "W" : Return "School Billed Workshop Charge"
                Case Else : Return ""
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The fallback caption comes from the language key ActivityRateType.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate2_ActivityRateType", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")

        End Get
    End Property
    ''' <summary>
    ''' Shown outside Create mode; in Create mode shown only when a type code is present.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    If ActivityRate2_ActivityRateType = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The rate-type option visibilities each consult the hook under their own key and default to
    ''' shown; none depends on ViewMode or on the currently selected type.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get


            ' The hook keys use descriptive suffixes rather than the code letters, so a hook must
            ' be keyed by these names to hide an option.
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Group membership option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Hire option: same default-shown rule, under its own hook key.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_HireCharge_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Indirect tuition option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Workshop option: shown unless the hook returns Hide; like the others, an unexpected hook
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateType_Workshop_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' One-letter charge basis code of the second rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis As String
        Get


            If Bootstrapper.IsDesignMode Then
                ' The design sample H decodes to Charge per Hour.
                Return "H"
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate2_ActivityRateLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.ActivityRateChargeBasis
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate2_ActivityRateChargeBasis", uf) Then Return uf

            ' A missing lookup returns empty text here, while the visibility getter hides the
            ' field only in Create mode.
            If ActivityRate2_ActivityRateChargeBasis Is Nothing Then Return ""

            ' Six codes decode; an unmapped letter or empty string yields empty text, so the
            ' displayed basis is blank instead of raising an error.
            Select Case ActivityRate2_ActivityRateChargeBasis
                Case "H" : Return "Charge per Hour"
                Case "M" : Return "Monthly"
                Case "P" : Return "Provision"
                Case "S" : Return "Charge per Session"
                Case "T" : Return "Charge per Term"
                Case "Y" : Return "Charge per Year/Provision"
                Case Else : Return ""
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The fallback caption uses the language key ActivityRateChargeBasis.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate2_ActivityRateChargeBasis", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")

        End Get
    End Property
    ''' <summary>
    ''' The same two-stage rule as the other code fields: the hook first, then the mode, then, in
    ''' Create mode only, whether a code is present.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' A Nothing code compares equal to "" and therefore hides the field in Create
                    ' mode.
                    If ActivityRate2_ActivityRateChargeBasis = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Six charge-basis option visibilities follow, matching the six decoded codes in number; each
    ''' is shown by default and its suffix (HourlyRate, Monthly and so on) is the hook key, not the
    ''' code letter.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Monthly option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Provision option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_Provision")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Session rate option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Term rate option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Year rate option: shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' One-letter plan type code of the second rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate2_ActivityPlanType As String
        Get


            If Bootstrapper.IsDesignMode Then
                ' The design sample C decodes to Classroom Lesson.
                Return "C"
            Else
                Dim obj As LKActivityRateViewModel = ActivityRate2_ActivityRateLK
                If obj Is Nothing Then
                    Return Nothing
                Else
                    Return obj.ActivityPlanType
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ActivityRate2_ActivityPlanType_Formatted As String
        Get


            Dim uf As String = ""
            If UserGetFormattedValue("ActivityRate2_ActivityPlanType", uf) Then Return uf

            If ActivityRate2_ActivityPlanType Is Nothing Then Return ""

            ' Seven codes decode; U still produces the text Undefined, whereas an unknown letter
            ' produces empty text, so the two display differently.
            Select Case ActivityRate2_ActivityPlanType
                Case "C" : Return "Classroom Lesson"
                Case "F" : Return "First Period"
                Case "G" : Return "Group Lesson"
                Case "I" : Return "Individual Lesson"
                Case "M" : Return "Misc"
                Case "S" : Return "Shared Lesson"
                Case "U" : Return "Undefined"
                Case Else : Return ""
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The fallback caption uses the language key ActivityPlanType.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_Label As String
        Get


            Dim uf As String = ""
            If UserGetLabelDsc("ActivityRate2_ActivityPlanType", uf) Then Return uf

            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")

        End Get
    End Property
    ''' <summary>
    ''' Outside Create mode the plan type is always shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Create Then
                        Return True
                    End If

                    ' In Create mode a missing or empty plan type hides the field.
                    If ActivityRate2_ActivityPlanType = "" Then
                        Return False
                    Else
                        Return True
                    End If

            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Classroom lesson option visibility, shown by default regardless of ViewMode or the selected
    ''' plan type.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True

            End Select

            ' As in every visibility getter in this class part, a hook result outside the handled
            ' members falls through to False.
            Return False

        End Get
    End Property


End Class
