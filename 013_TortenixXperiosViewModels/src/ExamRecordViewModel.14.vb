' Exposes fields of the teacher linked to an exam record as read-only, display-ready properties of
' the exam record view model, reading each value through the TeacherID_TeacherLK lookup. Most
' fields come as a family of getters. A value getter returns a design-time placeholder or the
' lookup's value. A _Label getter asks a user hook and otherwise falls back to a language string.
' A _Visible getter asks a user visibility hook and otherwise decides from ViewMode and whether
' the value is empty, and dates and the category bitmask also get a _Formatted getter that asks a
' user hook before building its own text. No getter stores anything, so every read recomputes from
' the lookup, ViewMode and the hooks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.ViewModelToolkit
Partial Public Class ExamRecordViewModel

    ''' <summary>
    ''' TeacherQualification
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            ' Starts empty. If the user hook reports success without writing to it, the label is
            ' returned as this empty string.
            Dim ret As String = ""
            ' UserGetLabelDsc is given the property key and ret. A True result means the hook has
            ' supplied the label, so the language fallback is skipped and ret is returned as the
            ' call left it.
            If UserGetLabelDsc("TeacherID_TeacherQualification", ret) = False Then
                ' Fallback: the language table is asked for the field key, with the readable
                ' caption passed as the second argument.
                ret = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' TeacherQualification
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            ' The user visibility hook decides first. Only its Notspecified answer lets the
            ' built-in rule below apply, while Hide and Show are final.
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any mode other than View the field is shown whatever its value. Only View
                    ' mode can hide it, and then only when it is empty.
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Visual Basic string comparison treats Nothing as equal to "", so both a
                        ' missing teacher lookup and an empty qualification hide the field in View
                        ' mode.
                        If TeacherID_TeacherQualification = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook answers with a value other than the three handled ones,
            ' and that case hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BioText
    ''' Bio Text
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            ' In design mode a fixed placeholder text is returned, and TeacherID_TeacherLK is not
            ' read at all.
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            ' The null-conditional access yields Nothing when no teacher is linked, so consumers
            ' of this property must accept a Nothing string as well as "".
            Return Me.TeacherID_TeacherLK?.BioText
        End Get
    End Property

    ''' <summary>
    ''' Bio Text
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim ret As String = ""
            ' The label key and the visibility key are the same string, "TeacherID_BioText", so a
            ' hook keyed on it sees both requests.
            If UserGetLabelDsc("TeacherID_BioText", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Bio Text
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            ' Same decision order as for the qualification: the hook answer first, then the mode
            ' and emptiness rule.
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Nothing and "" both count as empty here, so a teacher with no bio text,
                        ' or no linked teacher, hides the field only in View mode.
                        If TeacherID_BioText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator
    ''' Vision Moderator
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' Design mode returns False rather than reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns the Nothing from a missing teacher into False. The property
            ' therefore reports False both when the flag is off and when no teacher is linked, and
            ' the two cases cannot be told apart from this value.
            Return If(Me.TeacherID_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    ''' <summary>
    ''' Vision Moderator
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_VisionModerator", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Vision Moderator
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            ' Unlike the text and date fields, this flag has no emptiness test in the Notspecified
            ' branch below.
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a hook decision this flag field is
                    ' shown in every mode, including when its value is False.
                    If Me.ViewMode = enumViewModelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VisionAdministrator
    ''' Vision Administrator
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing teacher collapses to False here, exactly as for VisionModerator.
            Return If(Me.TeacherID_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    ''' <summary>
    ''' Vision Administrator
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_VisionAdministrator", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Vision Administrator
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as for VisionModerator: the Notspecified case shows the field in
                    ' View mode and in every other mode.
                    If Me.ViewMode = enumViewModelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck
    ''' DBSCheck
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Nullable(Of Date)
        Get
            ' Design mode returns a fixed placeholder date, which gives the formatter and the
            ' visibility check a value without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The nullable date is Nothing both when the teacher has no stored date and when no
            ' teacher is linked.
            Return Me.TeacherID_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim ret As String = ""
            ' The user formatting hook gets the first say. A True result returns ret exactly as
            ' the hook left it, and the built-in formatting below is skipped.
            If UserGetFormattedValue("TeacherID_DBSCheck", ret) = False Then
                ' A Nothing date leaves ret empty, so the formatted text is "" for a missing date
                ' or a missing teacher rather than an error.
                If TeacherID_DBSCheck.HasValue Then
                    ' The pattern gives a two-digit day, the month's abbreviated name and a
                    ' two-digit year, joined by hyphens. The month name comes from the current
                    ' thread's UI culture, so the same date reads differently under different UI
                    ' languages.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheck", ret) = False Then
                ' Here the language key and the fallback caption are the same text, so the
                ' untranslated label is the raw field name.
                ret = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            ' Dates follow the same hook-then-mode order as text fields, but the emptiness test
            ' below differs.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Dates are tested with Is Nothing rather than compared with "", so in
                        ' View mode the field is hidden only when no date is present.
                        If TeacherID_DBSCheck Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckSubmit
    ''' DBSCheck Submit
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Nullable(Of Date)
        Get
            ' Same design-mode placeholder as the DBS check date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Submit
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim ret As String = ""
            ' Formatting uses its own key, so a hook can override this date's text separately from
            ' the DBS check date's.
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", ret) = False Then
                If TeacherID_DBSCheckSubmit.HasValue Then
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Submit
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Submit
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Hidden in View mode only when there is no submit date. Any stored date
                        ' keeps the field visible.
                        If TeacherID_DBSCheckSubmit Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckRef
    ''' DBSCheck Ref
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' The placeholder text contains the field name, so each field shows distinct text in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' The value is returned as stored. This getter does no length check against the
            ' attribute's MaxLength.
            Return Me.TeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Ref
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckRef", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Ref
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            ' The hook key matches the label key, so one hook entry can govern both the caption
            ' and the visibility of the reference.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' A reference of Nothing or "" hides the field in View mode. A reference
                        ' made only of spaces is not equal to "" and keeps it shown.
                        If TeacherID_DBSCheckRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSFormSentToContactDate
    ''' DBSForm Sent To Contact Date
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Nullable(Of Date)
        Get
            ' Design mode returns the placeholder date instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Sent To Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim ret As String = ""
            ' A hook answering True for this key returns its own text even when the date itself is
            ' Nothing.
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", ret) = False Then
                If TeacherID_DBSFormSentToContactDate.HasValue Then
                    ' Same culture-dependent short pattern as the other dates, so all dates in
                    ' this file read alike.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Sent To Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Sent To Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' In View mode this date's field disappears until a date is stored; in any
                        ' other mode it always shows.
                        If TeacherID_DBSFormSentToContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSFormReturnedFromContactDate
    ''' DBSForm Returned From Contact Date
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing here means either no return date recorded or no linked teacher.
            Return Me.TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Returned From Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim ret As String = ""
            ' The fallback below runs only when the hook returns False for this key.
            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", ret) = False Then
                If TeacherID_DBSFormReturnedFromContactDate.HasValue Then
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Returned From Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSForm Returned From Contact Date
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Visibility depends on the date being present, not on its value.
                        If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckNotes
    ''' DBSCheck Notes
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            ' Design mode returns the placeholder text rather than reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' Returned as stored, with no trimming or length check against MaxLength 255.
            Return Me.TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Notes
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck Notes
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Nothing or "" hides the notes in View mode, as with the other text
                        ' fields.
                        If TeacherID_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistrationExpires
    ''' EWCRegistration Expires
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Nullable(Of Date)
        Get
            ' Design mode returns the placeholder date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.TeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Expires
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("TeacherID_EWCRegistrationExpires", ret) = False Then
                If TeacherID_EWCRegistrationExpires.HasValue Then
                    ' Formatting uses only the date part through the pattern, so any time of day
                    ' stored with the value does not appear.
                    ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Expires
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationExpires", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Expires
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Hidden in View mode only when no expiry date is present.
                        If TeacherID_EWCRegistrationExpires Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistrationCategory
    ''' EWCRegistration Category
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0, the same value as "no categories", so in the designer the
            ' formatted text is "" unless a hook supplies one.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing teacher becomes 0 through If(..., 0), the same value as a teacher with no
            ' category bits set.
            Return If(Me.TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Category
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim ret As String = ""
            ' Without a hook override, the text is built by testing the category value against
            ' each flag in a fixed order. The names of the matching flags are joined with " And ".
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", ret) = False Then
                ' The And of the value and a flag is an Integer, and a nonzero result converts to
                ' True, so a name is added when the value shares any bit with that flag.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) Then
                    ' The separator is added only when ret already holds a name, so a single match
                    ' gives just that name with no leading " And ".
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "None"
                End If
                ' Example: a value holding both the SchoolTeacher and YouthWorker flags produces
                ' "SchoolTeacher And Youth Worker", because names are appended in the order of
                ' these tests.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "SchoolTeacher"
                End If
                ' The displayed texts do not always match the member names. Some are spaced or
                ' expanded, while SchoolTeacher and IndependantSchoolTeacher are output as the
                ' bare member names.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Youth Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Principals and senior leaders in further education"
                End If
                ' Tested after PrincipalsAndSeniorLeadersInFE, so when both are set this name
                ' comes second in the joined text.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "IndependantSchoolTeacher"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "FE Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Adult learning practitioners"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Independent Special Post-16 Institution Teacher"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Youth Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolLearningSupportWorker) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Independent School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "Work Based Learning Practitioner"
                End If
                ' This is the last test. Bits of the value that no tested flag covers add nothing
                ' to the text.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) Then
                    If ret <> "" Then ret = ret & " And "
                    ret = ret & "FE Teacher"
                End If
            End If
            ' Returns "" when no tested flag matches, for instance for 0 or a missing teacher.
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Category
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", ret) = False Then
                ret = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistration Category
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            ' The field-level rule below treats the whole bitmask as one value, while the
            ' per-option getters that follow handle single flags.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enumViewModelMode.View Then
                        ' Zero means no category bits, so in View mode the field hides when the
                        ' teacher has no categories or no teacher is linked.
                        If TeacherID_EWCRegistrationCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' None
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            ' Each per-option getter governs one category flag. It is keyed as the field key plus
            ' an underscore and the flag name, so a hook can hide single options.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                ' In Visual Basic an empty Case leaves the Select without running the next Case.
                ' Show and Notspecified therefore both reach the final Return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Any hook answer other than the three named values hides the option.
                Case Else : Return False
            End Select
            ' Unlike the field-level rule, options have no View-mode or emptiness check. They are
            ' shown unless the hook answers Hide or an unrecognised value.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SchoolTeacher
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            ' Same three-way outcome as the None option: Hide hides, Show and Notspecified show,
            ' and anything else hides.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' IndependentSpecialPost16InstitutionLearningSupportWorker
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            ' The key is long but built by the same scheme, and a hook must match it exactly to
            ' affect this option.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' YouthWorker
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            ' This option's visibility does not depend on whether the YouthWorker bit is set in
            ' the teacher's value.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' PrincipalsAndSeniorLeadersInFE
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            ' Only the hook can hide this option. ViewMode plays no part here.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' IndependantSchoolTeacher
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            ' The key keeps the member's spelling, IndependantSchoolTeacher, so a hook must use
            ' that same spelling.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' FELearningSupportWorker
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            ' Same rule as the other options: visible unless the hook says Hide or answers with an
            ' unrecognised value.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SchoolLearningSupportWorker
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            ' Shown in every mode unless the hook hides it.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' AdultLearningPractitioners
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            ' Visibility here is independent of the teacher's current category value.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' IndependentSpecialPost16InstitutionTeacher
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            ' Same scheme as the options above. The key must match the option name exactly for a
            ' hook to hide it.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property

End Class
