' Exposes fields of the pupil record linked to an applicant as read-only view-model properties.
' Each value is read through PupilID_PupilLK, so strings and dates come back as Nothing when no
' pupil is linked. Most fields come as a set: a value property with a VSEditor attribute, a _Label
' property and a _Visible property, and date fields also get a _Formatted property. Labels,
' visibility and formatting each ask a user-code hook first, keyed by the property name, and use
' built-in logic only when the hook declines. In design mode the value getters return placeholders
' and never read PupilID_PupilLK.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel

    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

#Region "Pupil Fields"

    ''' <summary>
    ''' Visibility here depends only on the user-code hook. UseWithinNormalLogic shows the field, so
    ''' it is hidden only when the hook returns Invisible or a value this Select does not list.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            ' The hook result is matched against three enum members. The colon form puts a
            ' one-statement case on a single line and behaves the same as the multi-line cases.
            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    Return True
                ' Any enum value not listed above lands here and hides the field, so showing a
                ' field under a new visibility state needs a case in each of these Select blocks.
                Case Else
                    Return False
            End Select
        End Get 'Computed Field
    End Property

    ''' <summary>
    ''' The attribute records the tblPupil table, the Pronouns column and a MaxLength of 30 for this
    ''' property; the getter itself applies no length limit.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' Design mode returns fixed text without touching PupilID_PupilLK, so no pupil needs
            ' to be loaded. That text is non-empty, so the Write-mode rule in the visibility
            ' getter still shows the field.
            If Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            End If

            ' The null-conditional makes this Nothing when no pupil is linked, instead of raising
            ' an error.
            Return PupilID_PupilLK?.Pronouns
        End Get
    End Property

    ''' <summary>
    ''' The label comes from user code when UserGetLabelDsc returns True, and from XperiosLanguage
    ''' otherwise. Nothing is cached, so every read of this property repeats both lookups.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim objTextDsc As String = ""
            ' objTextDsc starts as "" and is passed to the hook. When the hook returns True,
            ' whatever objTextDsc then holds becomes the label, with no fallback, even if it is
            ' still "".
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_Pronouns", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                ' GetLanguageString gets the column name as its key and the display text as its
                ' second argument; for this field both are "Pronouns".
                objTextDsc = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    ''' <summary>
    ''' Under UseWithinNormalLogic the field is hidden only when the view is in Write mode and the
    ''' value is empty. Every other view mode shows it even when it is blank.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' Only Write mode applies the emptiness test; every other mode skips the
                    ' nested If and reaches Return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' VB string equality treats Nothing as equal to "". Example: with no
                        ' linked pupil the value is Nothing, Nothing = "" is True, and the getter
                        ' returns False; a stored value of "they" makes it return True.
                        If Me.PupilID_Pronouns = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Same shape as PupilID_Pronouns, reading GenderSelfIdentify from the linked pupil, with a
    ''' 30-character MaxLength on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            End If

            ' This is Nothing when PupilID_PupilLK is Nothing, and the visibility getter treats
            ' that as empty.
            Return PupilID_PupilLK?.GenderSelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                ' Here the key and the second argument differ: the key is the bare column name and
                ' the second argument is its spaced form, "Gender Self Identify".
                objTextDsc = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Hidden in Write mode when the value is "" or Nothing. The design-mode
                        ' placeholder is never empty, so design mode keeps the field visible.
                        If Me.PupilID_GenderSelfIdentify = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Reads EthnicitySelfIdentify through the same null-conditional path, with the same
    ''' 30-character attribute as the other self-identify field.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            End If

            ' No trimming or other change is applied, so text made only of spaces counts as
            ' non-empty for the visibility rule.
            Return PupilID_PupilLK?.EthnicitySelfIdentify
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                ' Key "EthnicitySelfIdentify" with second argument "Ethnicity Self Identify". A
                ' label supplied by user code skips this call entirely.
                objTextDsc = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' The check calls the property rather than PupilID_PupilLK directly, so in
                        ' design mode the placeholder text keeps the field visible.
                        If Me.PupilID_EthnicitySelfIdentify = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' A Boolean column. Its visibility has no emptiness rule, because a Boolean has no empty state
    ''' to test.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a getter typed Boolean yields False, so design mode
                ' reports False for this flag.
                Return Nothing
            End If

            ' FSM is read from the linked pupil each time the getter runs; the view model stores
            ' no copy of it.
            Return PupilID_PupilLK?.FSM
        End Get
    End Property

    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_FSM", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    ''' <summary>
    ''' Under UseWithinNormalLogic the field is shown whatever its value and whatever the view mode;
    ''' only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' PupilPremium follows the FSM pattern: a Boolean column in tblPupil, with no MaxLength on its
    ''' attribute.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields False here as well, without reading the pupil.
                Return Nothing
            End If

            Return PupilID_PupilLK?.PupilPremium
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_PupilPremium", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' Shown whether the flag is True or False; returning Invisible from the hook
                    ' is the only way to hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' A nullable date column. Nothing means no date is recorded, and both the formatted text and
    ''' the visibility rule depend on that.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is a fixed non-null date, so in design mode the formatted
                ' text is filled in and the field is visible in every view mode.
                Return CDate("01-Jan-2000")
            End If

            ' This is Nothing both when no pupil is linked and when the pupil has no ConsentDate1;
            ' the getters below cannot tell these cases apart.
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date. User code may supply it through UserGetFormattedValue; otherwise
    ''' the getter formats the date itself, or returns "" when there is none.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim objTextDsc As String = ""
            ' The flag records whether UserGetFormattedValue supplied the text. When it is True,
            ' objTextDsc is returned exactly as the hook left it.
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate1", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                ' HasValue leaves objTextDsc at "" when no date is stored, so the format call runs
                ' only on a real date.
                If PupilID_ConsentDate1.HasValue Then
                    ' The pattern gives a two-digit day, the month abbreviation and a two-digit
                    ' year. The month name follows CurrentUICulture, not CurrentCulture, so the
                    ' same date can render differently for users with different UI languages.
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
                End If
            End If
            ' When the hook declines, this is "" for a missing date and never Nothing.
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate1", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    ''' <summary>
    ''' Hook first; then, under normal logic, the field is hidden only in Write mode and only when
    ''' no date is stored.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' The test uses the raw nullable date, not the formatted text, so a
                        ' formatting hook that returns blank text does not hide the field.
                        If PupilID_ConsentDate1 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' ConsentDate2 to ConsentDate6 repeat the ConsentDate1 set, changing only the column name and
    ''' the key strings. A change to the format or visibility rule of one date has to be repeated
    ''' for all six.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the second consent date; its hook key is "PupilID_ConsentDate2".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate2", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                If PupilID_ConsentDate2.HasValue Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as ConsentDate1, so all six
                    ' dates render alike.
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
                End If
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate2", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Each date is tested on its own. A Write-mode view with no second consent
                        ' date hides this field while still showing any others that hold dates.
                        If PupilID_ConsentDate2 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Third consent date, read from ConsentDate3 on the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate3", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                If PupilID_ConsentDate3.HasValue Then
                    ' This formatting is skipped whenever UserGetFormattedValue returns True for
                    ' "PupilID_ConsentDate3".
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
                End If
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate3", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Nothing here covers both an unlinked pupil and an empty column; in Write
                        ' mode either one hides the field.
                        If PupilID_ConsentDate3 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Fourth consent date; its attribute names the ConsentDate4 column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate4", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                If PupilID_ConsentDate4.HasValue Then
                    ' Formats the date again through the property each time it is read; there is
                    ' no cached string.
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
                End If
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate4", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Outside Write mode this field stays visible even when the fourth date is
                        ' missing, and the formatted text is then "".
                        If PupilID_ConsentDate4 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Fifth consent date; like the others, it reads through the null-conditional and is never
    ''' written from this class.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate5", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                If PupilID_ConsentDate5.HasValue Then
                    ' The culture is read from the current thread on every call, so a UI-culture
                    ' change on that thread shows up the next time this is read.
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate5", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Hidden in Write mode when ConsentDate5 is Nothing; the hook can override
                        ' this in either direction.
                        If PupilID_ConsentDate5 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Sixth consent date, read from ConsentDate6 on the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetFormattedValue("PupilID_ConsentDate6", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                If PupilID_ConsentDate6.HasValue Then
                    ' Same pattern and culture as the other five dates.
                    objTextDsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentDate6", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Write Then
                        ' Same Write-mode rule as the other dates, tested against
                        ' PupilID_ConsentDate6.
                        If PupilID_ConsentDate6 Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' ConsentGiven1 to ConsentGiven6 are Boolean columns handled like FSM: a value, a label and,
    ''' under normal logic, a field that is always shown.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False for each ConsentGiven flag.
                Return Nothing
            End If

            ' Read from the linked pupil on every call, with no stored copy.
            Return PupilID_PupilLK?.ConsentGiven1
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven1", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    ''' <summary>
    ''' This visibility ignores both the value and the view mode; only the hook decides whether the
    ''' flag is hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Second consent flag, from the ConsentGiven2 column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            ' Read through the same null-conditional as the first flag.
            Return PupilID_PupilLK?.ConsentGiven2
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven2", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' Always shown under normal logic, even when the flag is False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Third consent flag, from the ConsentGiven3 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            ' The value comes straight from the linked pupil, with no design-mode read.
            Return PupilID_PupilLK?.ConsentGiven3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven3", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' Only Invisible or an unlisted hook result hides this flag.
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Fourth consent flag; its label and visibility keys use "PupilID_ConsentGiven4".
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Return PupilID_PupilLK?.ConsentGiven4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven4", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' The flag's value plays no part here; the field shows under normal logic.
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Fifth consent flag, from the ConsentGiven5 column.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Return PupilID_PupilLK?.ConsentGiven5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven5", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseWithinNormalLogic
                    ' Same always-shown rule as the other consent flags.
                    Return True
                Case Else
                    Return False
            End Select
        End Get 'Visible Field
    End Property

    ''' <summary>
    ''' Sixth consent flag, read from ConsentGiven6 on the linked pupil.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            ' Evaluated afresh on each read, like every value getter in this region.
            Return PupilID_PupilLK?.ConsentGiven6
        End Get
    End Property

    ''' <summary>
    ''' Label for the sixth consent flag: key "ConsentGiven6" with second argument "Consent Given
    ''' 6", used when user code supplies no label.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim objTextDsc As String = ""
            Dim objUsedUserCodeForLblDsc As Boolean = Me.UserGetLabelDsc("PupilID_ConsentGiven6", objTextDsc)
            If objUsedUserCodeForLblDsc = False Then
                objTextDsc = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return objTextDsc
        End Get 'Table Field
    End Property

#End Region 'Pupil Fields

End Class
