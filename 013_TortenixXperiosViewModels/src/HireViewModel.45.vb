' Exposes fields of the pupil record held in PupilID_PupilLK to the view as read-only properties.
' Each field comes as a value getter, a _Label text and a _Visible flag, and each date field also
' has a _Formatted string. Value getters read through a null-conditional access and return fixed
' sample values when Bootstrapper.IsDesignMode is set. Labels, formatted text and visibility first
' ask a hook keyed by the field's property name (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and use built-in logic only when the hook declines. The visibility
' fallback reads ViewMode and, for text and date fields, the value getter, so a field's visibility
' in Browse mode follows its current value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' Decides whether the self-identified gender field is shown. A definite answer from the
    ''' visibility hook wins; otherwise only Browse mode can hide the field, and only when it holds
    ''' no text.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible() As Boolean
        Get
            ' The key is the property name without its suffix and must match what the hook
            ' expects. Any enum value not listed below leaves the Select without a Return, and the
            ' getter then yields Boolean's default, False.
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                ' Unknown means the hook has no rule for this field, so the fallback depends on
                ' whether the view is only browsing or is in an editable mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' VB treats Nothing and "" as equal under <> for strings, so both a
                        ' missing and an empty value hide the field while browsing. For example,
                        ' an empty value in Browse mode returns False, and in any other mode the
                        ' same value returns True.
                        Return (PupilID_GenderSelfIdentify <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Exposes LKPupilViewModel.EthnicitySelfIdentify
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify() As String
        Get
            ' In design mode no record is loaded, so a fixed placeholder text is returned instead,
            ' which lets the layout show something.
            If Bootstrapper.IsDesignMode = True Then
                Return "(EthnicitySelfIdentify Value)"
            Else
                ' The ?. operator yields Nothing instead of throwing when no lookup object is
                ' present, and the Browse visibility check then treats that Nothing as empty.
                Return PupilID_PupilLK?.EthnicitySelfIdentify
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label text is taken from UserGetLabelDsc when it returns True, using whatever Value holds
    ''' after the call. Otherwise the language lookup is asked for the "EthnicitySelfIdentify" key,
    ''' with "Ethnicity Self Identify" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label() As String
        Get
            Dim Value As String = ""

            ' Value starts as "", so if the hook returns True without setting it, the label is
            ' empty rather than the default.
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the gender flag. A hook answer of False or True is final, and with
    ''' Unknown the field is hidden only in Browse mode when its text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_EthnicitySelfIdentify <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field, so design mode simply shows False and there is no empty state that could
    ''' hide it.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The lookup's member is reached through ?., so a missing lookup object gives
                ' Nothing, and that result is converted to the Boolean return type.
                Return PupilID_PupilLK?.FSM
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the label text in the same way as the other fields: the hook first, then the
    ''' language key "FSM", which also serves as its own default text.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_FSM", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text and date flags, the Unknown case never consults the value, because a Boolean
    ''' has no empty state. The field is hidden only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                ' Both ViewMode branches return True, so an Unknown answer always shows this
                ' field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as PupilID_FSM. It gives False in design mode and otherwise reads
    ''' the lookup's PupilPremium member through ?..
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.PupilPremium
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default text "Pupil Premium" is used only when the hook returns False and the language
    ''' lookup has nothing of its own for the "PupilPremium" key.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_PupilPremium", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Has no value-based hiding. Only a hook result of False, or an enum value outside the three
    ''' cases, makes this False.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Date, so HasValue drives both the formatted text and Browse-mode visibility.
    ''' Design mode returns a fixed sample date so the date layout can be previewed.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The literal is converted from text to Date when the getter runs, and the result
                ' is widened to the Nullable return type.
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the display string for the first consent date. A hook can supply the whole text;
    ''' otherwise the date is formatted, and a date with no value gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted() As String
        Get
            Dim Value As String = ""

            ' When the hook returns True, Value is returned as the call left it, and the built-in
            ' formatting below is skipped.
            If UserGetFormattedValue("PupilID_ConsentDate1", Value) = False Then
                ' Reading PupilID_ConsentDate1 here and again in the format call runs its getter
                ' twice, and each run reads the lookup again.
                If PupilID_ConsentDate1.HasValue Then
                    ' The pattern gives a two-digit day, the month's abbreviated name in the
                    ' current UI culture, and a two-digit year, joined by hyphens. Because a
                    ' Nullable is boxed as its underlying Date, the format specifier applies to
                    ' the date itself.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
                End If
            End If

            ' This is reached when the hook supplied the text, or when the date has no value, in
            ' which case the result stays "".
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the first consent date, with the default text "Consent Date 1" under the
    ''' key "ConsentDate1".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate1", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' For date fields the Browse-mode test is HasValue. A date with no value is hidden while
    ''' browsing but shown in any other mode, so it can be entered.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    ' For example, with the hook returning Unknown and no date stored, Browse mode
                    ' returns False, and an editable mode returns True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate1.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second consent date is handled exactly like the first, including the fixed design-time
    ''' sample date and the Nothing result when no lookup object is present.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats ConsentDate2 in the same way: a hook result first, then the culture-aware day, month
    ''' and two-digit year pattern, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted() As String
        Get
            Dim Value As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate2", Value) = False Then
                If PupilID_ConsentDate2.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
                End If
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the hook or from the key "ConsentDate2", with "Consent Date 2" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate2", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Hidden while browsing when ConsentDate2 has no value, unless the hook forces an answer
    ''' either way.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate2.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the other consent dates: a nullable result read through ?., with a fixed
    ''' sample returned in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate3
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the hook's text when the hook returns True, otherwise the formatted ConsentDate3,
    ''' and "" when that date has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted() As String
        Get
            Dim Value As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate3", Value) = False Then
                If PupilID_ConsentDate3.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
                End If
            End If

            Return Value
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate3", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' The Browse-mode visibility of ConsentDate3 follows HasValue, so the flag can change whenever
    ''' the underlying date is set or cleared.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate3.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent date; the getter behaves the same way as ConsentDate1.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate4
            End If
        End Get
    End Property

    ''' <summary>
    ''' A hook override is checked before the date is read, so a hook can supply text even when
    ''' ConsentDate4 has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
        Get
            Dim Value As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate4", Value) = False Then
                If PupilID_ConsentDate4.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
                End If
            End If

            Return Value
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate4", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Uses the same hook-first rule, then hides the field in Browse mode only when the date is
    ''' missing.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate4.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent date, read through ?. so a missing lookup object yields a nullable with no
    ''' value instead of an exception.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate5
            End If
        End Get
    End Property

    ''' <summary>
    ''' The format uses CurrentUICulture rather than CurrentCulture, so the month abbreviation
    ''' follows the UI language setting.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted() As String
        Get
            Dim Value As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate5", Value) = False Then
                If PupilID_ConsentDate5.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If
            End If

            Return Value
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate5", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' A hook result of True shows the field even when browsing an empty date, and False hides it
    ''' in every mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate5.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last consent date, with the same design-mode sample and null-conditional read as
    ''' the other five.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType("01-Jan-2000", Date)
            Else
                Return PupilID_PupilLK?.ConsentDate6
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the hook returns False and the date is missing, both the inner If and the final Return
    ''' give "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted() As String
        Get
            Dim Value As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate6", Value) = False Then
                If PupilID_ConsentDate6.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If
            End If

            Return Value
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate6", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Browse-mode visibility follows PupilID_ConsentDate6.HasValue, and every other mode shows the
    ''' field when the hook returns Unknown.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return (PupilID_ConsentDate6.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first of six Boolean consent flags. Each returns False in design mode and otherwise
    ''' reads the matching member of the lookup through ?..
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label for ConsentGiven1 comes from the hook or, failing that, from the key
    ''' "ConsentGiven1" with the default text "Consent Given 1".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven1", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Consent flags are Booleans, so, unlike the consent dates, they are never hidden for being
    ''' empty; only the hook can hide them.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    ' Both branches return True, so with an Unknown answer the view mode has no
                    ' effect on this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read and design-mode rules as ConsentGiven1, applied to the lookup's ConsentGiven2
    ''' member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven2", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Visible unless the hook returns False or an enum value that no Case handles.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read and design-mode rules as ConsentGiven1, applied to the lookup's ConsentGiven3
    ''' member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven3
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven3", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' The hook key "PupilID_ConsentGiven3" must match the property name for a per-field rule to
    ''' apply; otherwise the field remains visible.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read and design-mode rules as ConsentGiven1, applied to the lookup's ConsentGiven4
    ''' member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven4
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven4", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Visibility here never depends on the stored value, only on the hook's answer.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same read and design-mode rules as ConsentGiven1, applied to the lookup's ConsentGiven5
    ''' member.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven5
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven5", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If

            Return Value
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last consent flag. It gives False in design mode and otherwise reads the lookup's
    ''' ConsentGiven6 member through ?..
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return PupilID_PupilLK?.ConsentGiven6
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label() As String
        Get
            Dim Value As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven6", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Hidden only by a hook result of False or by an enum value outside the three handled cases;
    ''' Unknown shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unknown
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

End Class
