' Exposes pupil details on the purchase view model as read-only properties. Each value comes from
' the LKPupilViewModel returned by PupilID_PupilLK, so the screen can show pronouns,
' self-identification text, the FSM and pupil premium flags, six consent dates and flags, and
' doctor details. Most fields have three getters: the value, a _Label getter that tries the
' UserGetLabelDsc hook before XperiosLanguage, and a _Visible getter that tries
' UserCodeCheckVisibility before a ViewMode rule. Date fields add a _Formatted getter that tries
' UserGetFormattedValue before culture formatting. Nothing is cached, so every read goes back
' through PupilID_PupilLK.
Imports Tortenix.Xperios.Core
Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel


#Region "Fields by Group"
#Region "Pupil Extra"
    ''' <summary>
    ''' The attribute ties the property to column Pronouns of tblPupil and sets a MaxLength of 30.
    ''' There is no setter, so the value can only be changed on the pupil lookup, not through this
    ''' view model.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            ' In design mode a bracketed placeholder is returned before the lookup is touched, so
            ' a designer shows sample text without loading a pupil. Because the placeholder is
            ' never empty, the Edit-mode visibility rule below treats the field as filled.
            If Bootstrapper.IsDesignMode = True Then Return "(Pronouns Value)"
            Dim mVM As LKPupilViewModel
            ' PupilID_PupilLK is read again on every get. A changed pupil selection shows up on
            ' the next read, but nothing here raises a change notification for this property.
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.Pronouns
            Else
                ' Without a lookup the result is a null String. The _Visible getter compares it
                ' with "", which in Visual Basic also matches Nothing, so a missing pupil and an
                ' empty value are handled the same way.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Pronouns
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' The user-code hook gets the first chance to supply the label. When it reports True,
            ' mLabelDsc is returned as the hook left it. Starting from "" means the result is at
            ' least an empty string, never Nothing.
            If Me.UserGetLabelDsc("PupilID_Pronouns", mLabelDsc) = False Then
                ' The fallback asks the language table for key "Pronouns", passing the display
                ' text as the second argument. Every _Label getter in this file follows this
                ' two-step order: hook first, then language lookup.
                mLabelDsc = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for Pronouns
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            ' The visibility hook decides first. Hide and Show are final, and Notspecified hands
            ' the decision to the default rule. Any other enum value falls to Case Else and hides
            ' the field, so a new enum member stays hidden until it is handled here.
            Select Case Me.UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule depends on ViewMode. Only Edit mode looks at the value
                    ' itself; every other mode shows the field.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' In Edit mode an empty text field is hidden. Because Nothing = "" is
                            ' True in Visual Basic, a field also disappears when no pupil lookup
                            ' exists. For example, with Notspecified, Edit and a blank pronoun,
                            ' the result is False.
                            If Me.PupilID_Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside Edit mode the field shows even when it is empty or there is no
                        ' lookup, so a layout outside Edit mode keeps every unhooked field.
                        Case Else
                            Return True
                    End Select
                ' This covers enum values other than the three named ones; it returns False, not
                ' True.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column GenderSelfIdentify of tblPupil with a MaxLength of 30. It reads the lookup
    ''' exactly as PupilID_Pronouns does, including the design-mode placeholder and the Nothing
    ''' result when no pupil is loaded.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(GenderSelfIdentify Value)"
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                ' The lookup's value is passed through unchanged; no trimming or length check
                ' happens here, so MaxLength is only declared on the attribute.
                Return mVM.GenderSelfIdentify
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for GenderSelfIdentify
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' The hook key is the full property name, PupilID_GenderSelfIdentify, while the
            ' language key on the next line is only the column name. Keep both in step when
            ' renaming.
            If Me.UserGetLabelDsc("PupilID_GenderSelfIdentify", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for GenderSelfIdentify
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            ' The visibility hook is keyed by the same full property name as the label hook, so
            ' one key controls both the label and the visibility of this field.
            Select Case Me.UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' A null or empty self-identification text hides the field in Edit
                            ' mode when the hook does not decide.
                            If Me.PupilID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column EthnicitySelfIdentify of tblPupil, MaxLength 30. Same read path as the other
    ''' text fields: design placeholder, then the lookup, then Nothing.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(EthnicitySelfIdentify Value)"
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.EthnicitySelfIdentify
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for EthnicitySelfIdentify
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_EthnicitySelfIdentify", mLabelDsc) = False Then
                ' The language fallback uses key EthnicitySelfIdentify, with the spaced display
                ' text as the second argument.
                mLabelDsc = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for EthnicitySelfIdentify
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            ' Hook result first. Notspecified falls to the ViewMode rule, and any unlisted result
            ' hides the field.
            Select Case Me.UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' In Edit mode an empty or missing value hides the field. Other modes
                            ' show it regardless.
                            If Me.PupilID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column FSM of tblPupil. The value is Boolean, so no MaxLength applies, and the
    ''' design placeholder is False rather than a text marker.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.FSM
            Else
                ' In a function returning Boolean, Return Nothing gives False. A missing pupil
                ' lookup therefore reads the same as a pupil whose FSM flag is off, and callers
                ' cannot tell the two apart.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for FSM
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' The label hook key is PupilID_FSM. If the hook declines, the language key and the
            ' display text are both FSM.
            If Me.UserGetLabelDsc("PupilID_FSM", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for FSM
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            ' Hook first. For a Boolean field the Notspecified branch below cannot depend on the
            ' value.
            Select Case Me.UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so when the hook says Notspecified the
                    ' flag is shown in every mode, unlike the text fields that hide when empty in
                    ' Edit mode.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column PupilPremium of tblPupil. It is a Boolean with the same False design value
    ''' and the same False result when there is no lookup.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.PupilPremium
            Else
                ' Nothing converts to False here, so an unloaded pupil shows as not having pupil
                ' premium.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for PupilPremium
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' The hook first, then language key PupilPremium with the display text Pupil Premium.
            If Me.UserGetLabelDsc("PupilID_PupilPremium", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for PupilPremium
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with FSM, Edit and all other modes both give True, so only the hook can
                    ' hide this field.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate1 of tblPupil. The type is Date?, so a missing lookup or an unset
    ''' date gives a value with no date, which the _Formatted and _Visible getters test with IsNot
    ''' Nothing and Is Nothing.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            ' Design mode returns a fixed placeholder date built with CDate from a text literal,
            ' so the formatted and visible getters have a value to work with in the designer.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate1
            Else
                ' Here Return Nothing yields an empty Date?, not a default date, because the
                ' return type is nullable.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate1
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' The formatting hook gets the first chance, and when it reports True, mDspVal is
            ' returned as the hook left it. Otherwise the value is formatted below, and an empty
            ' date leaves the result as "".
            If Me.UserGetFormattedValue("PupilID_ConsentDate1", mDspVal) = False Then
                ' The check keeps an empty date from reaching String.Format, so an unset consent
                ' date displays as an empty string.
                If Me.PupilID_ConsentDate1 IsNot Nothing Then
                    ' Formatting uses the UI culture, so the month abbreviation follows the user's
                    ' language. dd pads the day to two digits and yy keeps the last two digits of
                    ' the year, so day 7 of a year ending in 09 gives 07-<month>-09.
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate1)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate1
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' Label hook key PupilID_ConsentDate1, with a fallback to language key ConsentDate1
            ' and display text Consent Date 1.
            If Me.UserGetLabelDsc("PupilID_ConsentDate1", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate1
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            ' The visibility hook decides first, with the same Hide, Show, Notspecified handling
            ' as the text fields.
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' Date fields use Is Nothing instead of comparing with "". In Edit
                            ' mode an unset date, or a missing lookup, hides the field; in other
                            ' modes it stays visible.
                            If Me.PupilID_ConsentDate1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate2. It mirrors ConsentDate1: the placeholder in design mode, the
    ''' lookup value otherwise, and an empty Date? when no pupil is loaded.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate2
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate2
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' Hook key PupilID_ConsentDate2. If the hook declines and the date is set, the
            ' dd-MMM-yy pattern in the UI culture is used.
            If Me.UserGetFormattedValue("PupilID_ConsentDate2", mDspVal) = False Then
                If Me.PupilID_ConsentDate2 IsNot Nothing Then
                    ' A Date? that holds a value is boxed as a plain Date, so the custom date
                    ' pattern applies as it would to a non-nullable date.
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate2)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate2
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' Language fallback key ConsentDate2, used only when the hook reports False.
            If Me.UserGetLabelDsc("PupilID_ConsentDate2", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate2
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' An unset second consent date hides the field in Edit mode when the
                            ' hook leaves visibility to the default rule.
                            If Me.PupilID_ConsentDate2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate3 of tblPupil. Same nullable read path as the other consent
    ''' dates.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate3
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate3
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' Hook first. An empty date with no hook result returns "", never Nothing.
            If Me.UserGetFormattedValue("PupilID_ConsentDate3", mDspVal) = False Then
                If Me.PupilID_ConsentDate3 IsNot Nothing Then
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate3)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate3
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate3", mLabelDsc) = False Then
                ' The language key ConsentDate3 is used with the display text Consent Date 3 as
                ' the second argument.
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate3
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' Edit mode hides the field when the date is unset; other modes show
                            ' it.
                            If Me.PupilID_ConsentDate3 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate4 of tblPupil. It returns an empty Date? when PupilID_PupilLK
    ''' returns Nothing.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate4
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate4
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' Formatting hook key PupilID_ConsentDate4, with culture formatting only when the hook
            ' returns False.
            If Me.UserGetFormattedValue("PupilID_ConsentDate4", mDspVal) = False Then
                If Me.PupilID_ConsentDate4 IsNot Nothing Then
                    ' Same pattern as the other dates: a two-digit day, the culture's short month
                    ' name and a two-digit year, joined by hyphens.
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate4)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate4
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate4", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate4
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' In Edit mode, visibility follows whether ConsentDate4 is set, unless
                            ' the hook returned Hide or Show.
                            If Me.PupilID_ConsentDate4 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate5 of tblPupil. It follows the same design-mode and lookup rules
    ''' as the other consent dates.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate5
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate5
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' The hook takes priority over the built-in date formatting for ConsentDate5.
            If Me.UserGetFormattedValue("PupilID_ConsentDate5", mDspVal) = False Then
                ' Only a set date is formatted, so an empty value becomes an empty display string.
                If Me.PupilID_ConsentDate5 IsNot Nothing Then
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate5)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate5
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate5", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate5
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' An unset fifth consent date hides the field in Edit mode when the
                            ' hook returns Notspecified.
                            If Me.PupilID_ConsentDate5 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentDate6 of tblPupil, the last of the six consent dates, read the same
    ''' way as the others.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentDate6
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted display value for ConsentDate6
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim mDspVal As String = ""
            ' Hook key PupilID_ConsentDate6. A True result returns mDspVal as the hook left it.
            If Me.UserGetFormattedValue("PupilID_ConsentDate6", mDspVal) = False Then
                If Me.PupilID_ConsentDate6 IsNot Nothing Then
                    mDspVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ConsentDate6)
                End If
            End If
            Return mDspVal
        End Get
    End Property
    ''' <summary>
    ''' Label for ConsentDate6
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate6", mLabelDsc) = False Then
                ' Language fallback key ConsentDate6, with the display text Consent Date 6.
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentDate6
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentDate6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' Edit mode hides the field when the date is unset; every other mode
                            ' shows it.
                            If Me.PupilID_ConsentDate6 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven1 of tblPupil. It is a Boolean flag read from the lookup, with
    ''' False in design mode.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven1
            Else
                ' Return Nothing in a Boolean getter gives False, so no pupil reads as consent not
                ' given.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven1
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven1_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' Label hook first, then language key ConsentGiven1 with the display text Consent
            ' Given 1.
            If Me.UserGetLabelDsc("PupilID_ConsentGiven1", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven1
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches give True. With Notspecified the flag always shows,
                    ' whatever its value.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven2 of tblPupil. It has the same Boolean read path as
    ''' ConsentGiven1.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven2
            Else
                ' A missing lookup gives False, the same as an explicit False on the pupil.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven2
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven2_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven2", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven2
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visibility can only be turned off by the hook. The default rule shows the
                    ' flag in Edit and every other mode.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven3 of tblPupil. The Boolean value comes from the lookup, with
    ''' False in design mode.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven3
            Else
                ' Nothing becomes False for this Boolean return type.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven3
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven3", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven3
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the flag in every view mode, so Hide from the hook, or an
                    ' unlisted enum value, is the only way this getter returns False.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven4 of tblPupil. It follows the same pattern as the other consent
    ''' flags.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven4
            Else
                ' No lookup means False is returned.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven4
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven4", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven4
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches are True; the Edit check used for text and date fields has no
                    ' counterpart for flags.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven5 of tblPupil. It is a Boolean read through PupilID_PupilLK.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven5
            Else
                ' Nothing converts to False, so a missing pupil and withheld consent look
                ' identical.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven5
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven5", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven5
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified the flag is visible in every ViewMode.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column ConsentGiven6 of tblPupil, the last consent flag. It is read the same way as
    ''' the other five.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.ConsentGiven6
            Else
                ' Returns False when PupilID_PupilLK returns Nothing.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for ConsentGiven6
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven6", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for ConsentGiven6
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule shows the flag in every mode; only the hook can hide it.
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column DoctorsName of tblPupil, with a MaxLength of 256. It is text read through
    ''' the lookup, with a bracketed placeholder in design mode.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DoctorsName Value)"
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.DoctorsName
            Else
                ' A missing lookup gives a null String, which the visibility check treats as
                ' empty.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for DoctorsName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' Label hook key PupilID_DoctorsName, with a fallback to language key DoctorsName and
            ' display text Doctors Name.
            If Me.UserGetLabelDsc("PupilID_DoctorsName", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for DoctorsName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' In Edit mode a blank or missing doctor's name hides the field when
                            ' the hook does not decide; other modes show it.
                            If Me.PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column DoctorsSurgery of tblPupil, with a MaxLength of 256. It is read like the
    ''' other text fields.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DoctorsSurgery Value)"
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                Return mVM.DoctorsSurgery
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for DoctorsSurgery
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim mLabelDsc As String = ""
            If Me.UserGetLabelDsc("PupilID_DoctorsSurgery", mLabelDsc) = False Then
                ' Language fallback key DoctorsSurgery, used only when the label hook reports
                ' False.
                mLabelDsc = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return mLabelDsc

        End Get
    End Property

    ''' <summary>
    ''' Visibility value for DoctorsSurgery
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Enums.ViewModeEnum.Edit
                            ' An empty or null surgery value hides the field in Edit mode; outside
                            ' Edit mode it always shows.
                            If Me.PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to column DoctorsAddress of tblPupil, with a MaxLength of 1000, the largest limit
    ''' declared in this file.
    ''' </summary>
    <Xperios.Core.VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DoctorsAddress Value)"
            Dim mVM As LKPupilViewModel
            mVM = Me.PupilID_PupilLK
            If mVM IsNot Nothing Then
                ' The address text is passed through as stored on the lookup. Any line breaks it
                ' holds reach the view unchanged.
                Return mVM.DoctorsAddress
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for DoctorsAddress
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim mLabelDsc As String = ""
            ' Hook key PupilID_DoctorsAddress first, then language key DoctorsAddress with the
            ' display text Doctors Address.
            If Me.UserGetLabelDsc("PupilID_DoctorsAddress", mLabelDsc) = False Then
                mLabelDsc = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return mLabelDsc

        End Get
    End Property

#End Region


#End Region

End Class
