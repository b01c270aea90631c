' Exposes pupil details to the adjustment view as read-only properties, each read from the
' PupilID_PupilLK lookup record. Most fields come as a group: the raw value, a display label and a
' visibility flag, and the date fields add a formatted string. Labels, visibility and formatting
' first ask a user hook (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and use
' built-in logic only when the hook gives no answer. In design mode the values are placeholders,
' so a layout renders without a loaded pupil. Every property here is get-only and reads fresh on
' each access, so nothing is cached between reads.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class DLAdjustmentViewModel


#Region "Pupil fields"
    ''' <summary>
    ''' Visibility of the gender self-identify field uses two tiers: an explicit hook decision wins,
    ''' and otherwise a new record hides the field while its value is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            ' The hook is asked first with the property's own name as the key, so its Hide or Show
            ' overrides the mode-based rules below.
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' lookup record and a blank value hide the field here.
                            If PupilID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside addnew the field shows even when it is blank.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a CheckVisibilityEnum value other than Hide, Show
            ' or Notspecified. Such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblPupil column EthnicitySelfIdentify and a 30-character cap for
    ''' whatever editor reads it.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            ' The placeholder text lets a designer show a filled-in field with no data source.
            If Bootstrapper.IsDesignMode Then Return "(EthnicitySelfIdentify Value)"
            ' The null-conditional returns Nothing instead of throwing when no pupil lookup is
            ' loaded.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' The label comes from the user hook when it supplies one, and otherwise from the language
    ''' table.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc fills ret by reference, but ret is used only when the call returns
            ' True. Text written into ret on a False return is discarded.
            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", ret) Then Return ret
            ' "EthnicitySelfIdentify" is the language key, and the second argument is the default
            ' text passed with it.
            Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
        End Get
    End Property

    ''' <summary>
    ''' Follows the gender rule, keyed on "PupilID_EthnicitySelfIdentify" so the hook can target
    ''' this field on its own.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' Worked case in addnew: a lookup value of "" or Nothing gives False,
                            ' and any non-empty text, even a single space, gives True because the
                            ' test is exact equality with "".
                            If PupilID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' View and edit modes both land here, so the field is shown regardless of
                        ' content.
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean column FSM on tblPupil. It has no MaxLength, unlike the string columns.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            ' Design mode shows the flag as unset.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional on a Boolean member yields Boolean?, and If(..., False) turns a
            ' missing lookup into False. An absent pupil therefore reads the same as an unticked
            ' flag.
            Return If(PupilID_PupilLK?.FSM, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim ret As String = ""
            ' A hook-supplied label takes priority over the "FSM" language entry.
            If UserGetLabelDsc("PupilID_FSM", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("FSM", "FSM")
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields skip the emptiness test. False is a real value rather than an absence, so an
    ''' unset flag still shows on a new record.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else, so ViewMode has no effect, and Notspecified
                    ' always means visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a hook result outside the three handled enum values.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean PupilPremium column, read the same way as FSM.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Returns False both when the flag is unset and when no lookup record exists. Callers
            ' cannot tell these two cases apart from this property.
            Return If(PupilID_PupilLK?.PupilPremium, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_PupilPremium", ret) Then Return ret
            ' The language key "PupilPremium" is tried before the spaced default text.
            Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the hook says Hide. A new record with the flag unset still shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every mode falls through to Case Else, which returns True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, so a missing consent date is carried as no value rather than as a sentinel
    ''' date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' A fixed design-time date makes both the formatted text and the addnew visibility
            ' check act as if a date were present.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Gives a Date? with no value either when the lookup is missing or when its
            ' ConsentDate1 has no value.
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property

    ''' <summary>
    ''' Display text for ConsentDate1. The hook result comes first, then a culture-aware short date,
    ''' and an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim ret As String = ""
            ' A hook returning True replaces the text completely, including for a missing date, so
            ' it can show wording such as a placeholder.
            If UserGetFormattedValue("PupilID_ConsentDate1", ret) Then Return ret
            If PupilID_ConsentDate1.HasValue Then
                ' The pattern is two-digit day, abbreviated month name and two-digit year. The
                ' month abbreviation comes from the thread's UI culture, so the same value can
                ' read differently for users with different UI languages.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            End If
            ' Returns "" rather than Nothing, so a bound text element shows blank instead of
            ' having no value.
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate1", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
        End Get
    End Property

    ''' <summary>
    ''' Date version of the visibility rule: emptiness is tested with HasValue instead of string
    ''' comparison.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' In addnew, a missing date gives False and any date gives True. In
                            ' design mode the fixed date always makes this True.
                            If PupilID_ConsentDate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Existing records show the date field even when it has no value.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for an unhandled hook result, which leaves the field hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second consent date, mapped to tblPupil column ConsentDate2.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Each read goes through the design-mode check and the lookup again. The formatted
            ' getter reads this property twice per call.
            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property

    ''' <summary>
    ''' Built like ConsentDate1's text but keyed "PupilID_ConsentDate2", so the hook can format each
    ''' date separately.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate2", ret) Then Return ret
            If PupilID_ConsentDate2.HasValue Then
                ' String.Format receives the nullable, which boxes to the underlying Date when
                ' HasValue is True, so the date pattern applies to the date itself.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate2", ret) Then Return ret
            ' The language key "ConsentDate2" is separate from the other dates' keys, so each can
            ' be translated on its own.
            Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second date is independent of the first. One set date does not reveal the
    ''' others on a new record.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' The HasValue test here sees the design-time date in design mode, so
                            ' the field is never hidden there on account of emptiness.
                            If PupilID_ConsentDate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third consent date column, read through the same lookup record.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the record is absent. Formatted and Visible both treat that as no date.
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    ''' <summary>
    ''' Hook text first, then the dd-MMM-yy rendering, then "" when the date is empty.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate3", ret) Then Return ret
            If PupilID_ConsentDate3.HasValue Then
                ' Because CurrentUICulture is used rather than CurrentCulture, the displayed month
                ' name follows the interface language.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate3", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
        End Get
    End Property

    ''' <summary>
    ''' Keyed "PupilID_ConsentDate3", which lets the hook hide or force this date without touching
    ''' the other five.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' In addnew, a missing third date hides the field even if other
                            ' consent dates are filled.
                            If PupilID_ConsentDate3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent date, a Date? bound to tblPupil column ConsentDate4.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim ret As String = ""
            ' When the hook returns False, ret is ignored and the built-in format is applied.
            If UserGetFormattedValue("PupilID_ConsentDate4", ret) Then Return ret
            If PupilID_ConsentDate4.HasValue Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate4", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            ' The hook decision dominates. With Notspecified, only addnew with an empty date hides
            ' the field.
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            If PupilID_ConsentDate4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent date, whose design-time placeholder is the same fixed date as the others.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate5", ret) Then Return ret
            If PupilID_ConsentDate5.HasValue Then
                ' Only this line shapes the built-in text, so changing the pattern affects just
                ' this date.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate5", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            ' Two-stage check: hook verdict, then mode. Values outside the enum's three handled
            ' members end at the final False.
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            If PupilID_ConsentDate5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth and last consent date column in this group.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("PupilID_ConsentDate6", ret) Then Return ret
            If PupilID_ConsentDate6.HasValue Then
                ' The date goes through String.Format with the UI culture passed as the format
                ' provider. The abbreviated month name in the output is taken from that culture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentDate6", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' A missing sixth date on a new record hides the field, and any date
                            ' present shows it.
                            If PupilID_ConsentDate6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean ConsentGiven1 column. Unlike the dates it has no formatted variant, since the raw
    ''' Boolean binds directly.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' No lookup means False. A consent flag therefore reads as not given whenever the
            ' pupil record is absent.
            Return If(PupilID_PupilLK?.ConsentGiven1, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven1", ret) Then Return ret
            ' Language key "ConsentGiven1", with "Consent Given 1" as the default text.
            Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
        End Get
    End Property

    ''' <summary>
    ''' Visible by default in every mode, since a Boolean has no empty state to test.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second consent flag. Its value is independent of the ConsentDate2 property.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The same null-to-False collapse as the other flags.
            Return If(PupilID_PupilLK?.ConsentGiven2, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven2", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the hook are the only ways this field's visibility changes.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third consent flag on tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven3, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven3", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
        End Get
    End Property

    ''' <summary>
    ''' The inner Select has only Case Else, so the mode is evaluated but never changes the result.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth consent flag. Design mode reports it as False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven4, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven4", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
        End Get
    End Property

    ''' <summary>
    ''' With the hook silent, the flag is visible for new and existing records alike.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth consent flag, read straight from the lookup on each access.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven5, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven5", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
        End Get
    End Property

    ''' <summary>
    ''' A hook answer outside Hide, Show and Notspecified falls to the trailing False.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth consent flag, the last of the Boolean consent columns here.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK?.ConsentGiven6, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven6", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
        End Get
    End Property

    ''' <summary>
    ''' The per-field hook key "PupilID_ConsentGiven6" allows this flag alone to be hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' String column DoctorsName with a 256-character cap recorded on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsName Value)"
            ' Returns Nothing rather than "" when the lookup is absent. Callers that concatenate
            ' or measure length must allow for that.
            Return PupilID_PupilLK?.DoctorsName
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_DoctorsName", ret) Then Return ret
            ' Default label text "Doctors Name" is used when neither the hook nor the language key
            ' supplies one.
            Return XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
        End Get
    End Property

    ''' <summary>
    ''' Text-field rule: on a new record the field appears only once a name is present.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' Nothing and "" both compare equal to "" in VB, so a missing lookup
                            ' hides the field in addnew without a null check.
                            If PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DoctorsSurgery column, also capped at 256 characters on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsSurgery Value)"
            ' A null-safe read, so no exception occurs before a pupil is loaded.
            Return PupilID_PupilLK?.DoctorsSurgery
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_DoctorsSurgery", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
        End Get
    End Property

    ''' <summary>
    ''' On a new record the surgery field is hidden while blank, and in other modes it is always
    ''' shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            If PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The address column carries the largest cap in this group, 1000 characters.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsAddress Value)"
            ' The placeholder is shown only in design mode. At run time the value comes from the
            ' lookup.
            Return PupilID_PupilLK?.DoctorsAddress
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_DoctorsAddress", ret) Then Return ret
            Return XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
        End Get
    End Property

    ''' <summary>
    ''' Same two-tier rule as the other doctor text fields, keyed "PupilID_DoctorsAddress".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Core.TortenixCoreEnums.EditMode.addnew
                            ' Example in addnew: an empty address gives False, and any non-empty
                            ' address gives True.
                            If PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Telephone column with a 20-character cap on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DoctorsTelNo Value)"
            ' Nothing when no lookup record is present.
            Return PupilID_PupilLK?.DoctorsTelNo
        End Get
    End Property

    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("PupilID_DoctorsTelNo", ret) Then Return ret
            ' Language key "DoctorsTelNo", with "Doctors Tel No" as the default text, used when
            ' the label hook returns False.
            Return XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
        End Get
    End Property

#End Region


End Class
