' Exposes pupil details on the hire view model by reading them through the linked pupil lookup
' view model held in PupilID_PupilLK. Each field follows the same pattern: a read-only value
' getter, a label getter, and a visibility getter, plus a formatted-text getter for dates. Value
' getters return fixed placeholders in design mode and empty or false results when no pupil lookup
' is present. Labels and visibility first ask the user-customisation hooks and only fall back to
' built-in rules when those hooks give no answer. In ViewMode 0, visibility for text and date
' fields also depends on whether the value getter returns anything.
Option Infer On
Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel

    ''' <summary>
    ''' Label text for a field whose value getter is not in this part of the class; only its caption
    ''' and visibility live here.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            ' Starts empty so a failed lookup never returns an unset string before the language
            ' fallback runs.
            Dim s As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in s is shown unchanged.
            ' Otherwise the language table is asked for the key, with the English text as the
            ' default, so a missing translation still yields a readable caption.
            If Not UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", s) Then s = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hide or Show from the user-customisation
    ''' hook wins outright, and only Notspecified falls through to the built-in ViewMode rule.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so for this field ViewMode never
                    ' changes the outcome and Notspecified always means visible.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            ' Reached only when the hook returns a value other than the three handled members,
            ' which hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments pair this property with the tblPupil table and its MatureStudent
    ''' column; the property itself is read-only and only reads through the lookup.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean

        Get
            ' Design mode returns a constant so a designer surface can render without a loaded
            ' pupil.
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            ' With no linked pupil the result is False, which callers cannot tell apart from a
            ' pupil whose flag is really False.
            If vm Is Nothing Then Return False


            Return vm.MatureStudent
        End Get

    End Property
    ''' <summary>
    ''' Same label fallback as the other fields: customised caption first, then the language string
    ''' for the MatureStudent key.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_MatureStudent", s) Then s = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            ' Boolean fields use no value-based rule, so an unchecked flag still shows when
            ' visibility is not customised.
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is carried on the attribute only; this getter neither trims nor checks the
    ''' length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String

        Get
            ' The design-mode placeholder is non-empty, so in ViewMode 0 the visibility rule below
            ' keeps the field shown on a designer surface.
            If Bootstrapper.IsDesignMode Then Return "(Pronouns Value)"

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup gives Nothing rather than an empty string; the visibility check
            ' treats both the same way.
            If vm Is Nothing Then Return Nothing


            Return vm.Pronouns
        End Get

    End Property
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_Pronouns", s) Then s = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Text fields add a value-based rule for ViewMode 0: the field is shown there only when it has
    ''' content, while every other mode shows it regardless.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("PupilID_Pronouns")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' VB string comparison treats Nothing as equal to "", so a Nothing
                            ' value from a missing lookup and an empty Pronouns both give False
                            ' here. For example a pupil with Pronouns "they/them" returns True,
                            ' and one with no pupil linked returns False.
                            Return PupilID_Pronouns <> ""
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through pattern as Pronouns, backed by the GenderSelfIdentify column with a
    ''' 30-character limit on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(GenderSelfIdentify Value)"

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            ' Returns Nothing when no pupil is linked, which the ViewMode 0 check below turns into
            ' hidden.
            If vm Is Nothing Then Return Nothing


            Return vm.GenderSelfIdentify
        End Get

    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim s As String = ""
            ' The language key omits the PupilID_ prefix, while the customisation lookup uses the
            ' full property-style name.
            If Not UserGetLabelDsc("PupilID_GenderSelfIdentify", s) Then s = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Re-evaluates the value getter, so each visibility check reads
                            ' PupilID_PupilLK again rather than using a cached copy.
                            Return PupilID_GenderSelfIdentify <> ""
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pass-through for EthnicitySelfIdentify; design mode shows a placeholder and a missing lookup
    ''' yields Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String

        Get
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.EthnicitySelfIdentify
        End Get

    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim s As String = ""
            ' Customised caption wins; otherwise the EthnicitySelfIdentify language key with its
            ' English default is used.
            If Not UserGetLabelDsc("PupilID_EthnicitySelfIdentify", s) Then s = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' In ViewMode 0 an empty or Nothing value hides the field; a value
                            ' such as "Other" shows it.
                            Return PupilID_EthnicitySelfIdentify <> ""
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean pass-through for the FSM column; there is no nullable form, so an absent pupil reads
    ''' as False.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.FSM
        End Get

    End Property
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim s As String = ""
            ' Key and default text are both FSM, so without a translation or customisation the
            ' caption is the bare column name.
            If Not UserGetLabelDsc("PupilID_FSM", s) Then s = XperiosLanguage.GetLanguageString("FSM", "FSM")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            ' Like the other Boolean flags, FSM stays visible in every ViewMode unless the hook
            ' says Hide.
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean pass-through for PupilPremium, following the same design-mode and missing-lookup
    ''' rules as FSM.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.PupilPremium
        End Get

    End Property
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_PupilPremium", s) Then s = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            ' No value-based rule applies, so a False flag is still shown when visibility is not
            ' customised.
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Date fields are nullable so that a missing pupil or an unrecorded consent date can be told
    ''' apart from a real date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?

        Get
            ' CDate parses the literal as 1 January 2000, giving designers a fixed sample date to
            ' lay out.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            ' Returning Nothing from a Date? getter yields an empty nullable, not Date.MinValue,
            ' so HasValue is False downstream.
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate1

        End Get

    End Property
    ''' <summary>
    ''' Display text for the date, kept separate from the raw value so bindings can show a string
    ''' while logic uses Date?.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim s As String = ""
            ' A customised formatted value from UserGetFormattedValue takes priority; the built-in
            ' format is used only when it returns False.
            If Not UserGetFormattedValue("PupilID_ConsentDate1", s) Then
                ' Formats with the current UI culture, so the month abbreviation is localised. For
                ' example 5 March 2021 becomes "05-Mar-21" under an English culture. With no date,
                ' s stays "" and the caption area is blank.
                If PupilID_ConsentDate1.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate1", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Date visibility in ViewMode 0 uses HasValue rather than a string
                            ' test, so only a recorded date shows the field there.
                            Return PupilID_ConsentDate1.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second consent date, identical in shape to ConsentDate1 and backed by the ConsentDate2
    ''' column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate2

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim s As String = ""
            ' The hook key is the property-style name PupilID_ConsentDate2, matching the key used
            ' for its label and visibility.
            If Not UserGetFormattedValue("PupilID_ConsentDate2", s) Then
                If PupilID_ConsentDate2.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate2", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' Hidden in ViewMode 0 when ConsentDate2 is empty, including when no
                            ' pupil is linked at all.
                            Return PupilID_ConsentDate2.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third consent date; design mode returns the same fixed sample date as the other consent
    ''' dates.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate3

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate3", s) Then
                ' The two-digit year in dd-MMM-yy means dates a century apart format identically,
                ' e.g. 2001 and 1901 both end in "-01".
                If PupilID_ConsentDate3.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate3", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            Return PupilID_ConsentDate3.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent date, read straight from the lookup with no conversion or defaulting beyond
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate4

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate4", s) Then
                ' Calls the value getter twice, once for HasValue and once for formatting, each
                ' time reading through PupilID_PupilLK.
                If PupilID_ConsentDate4.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate4", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            Return PupilID_ConsentDate4.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent date, following the nullable pass-through pattern of the earlier ones.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate5

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate5", s) Then
                ' Empty string is the result both for an absent date and for a customised hook
                ' that is not set.
                If PupilID_ConsentDate5.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate5", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            Return PupilID_ConsentDate5.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth consent date; its label, formatted text and visibility all key on
    ''' PupilID_ConsentDate6.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return Nothing


            Return vm.ConsentDate6

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue("PupilID_ConsentDate6", s) Then
                ' The String.Format call receives the nullable only after HasValue has been
                ' checked, so it always formats a real date here.
                If PupilID_ConsentDate6.HasValue Then s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentDate6", s) Then s = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            Return PupilID_ConsentDate6.HasValue
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean consent flag paired by number with ConsentDate1; the two are read independently and
    ''' nothing here checks that they agree.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            ' A missing pupil gives False, the same as a flag that was never set.
            Return vm.ConsentGiven1
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven1", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            ' Visible by default in every ViewMode, unlike its paired date, which hides in
            ' ViewMode 0 when empty.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second consent flag, read through the lookup with the same False defaults as ConsentGiven1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.ConsentGiven2
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim s As String = ""
            ' Falls back to the ConsentGiven2 language key with its English default.
            If Not UserGetLabelDsc("PupilID_ConsentGiven2", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third consent flag; design mode and a missing lookup both yield False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.ConsentGiven3
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven3", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent flag, a plain pass-through of the ConsentGiven4 value.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.ConsentGiven4

        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven4", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook removes this flag; ViewMode has no effect.
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent flag, same rules as the other consent flags.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.ConsentGiven5
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven5", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth consent flag, closing the numbered set that runs in parallel with ConsentDate1 to
    ''' ConsentDate6.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean

        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            If vm Is Nothing Then Return False


            Return vm.ConsentGiven6
        End Get

    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_ConsentGiven6", s) Then s = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Longer text field with MaxLength 256 on the attribute; as with the other text fields, the
    ''' getter does not enforce it.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String

        Get
            ' Placeholder text keeps the field visible and non-empty on a designer surface.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsName Value)"

            Dim vm As LKPupilViewModel = PupilID_PupilLK
            ' Nothing for a missing pupil, which the ViewMode 0 rule below treats as empty.
            If vm Is Nothing Then Return Nothing


            Return vm.DoctorsName
        End Get

    End Property
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("PupilID_DoctorsName", s) Then s = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            ' Same two-tier visibility as the other text fields: customisation first, then the
            ' content test in ViewMode 0.
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case 0
                            ' A name such as "Dr Smith" shows the field in ViewMode 0; an empty or
                            ' Nothing value hides it there but it remains visible in any other
                            ' mode.
                            Return PupilID_DoctorsName <> ""
                        Case Else : Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

End Class
