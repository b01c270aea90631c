' Exposes fields of the pupil's linked teacher record (TeacherID_TeacherLK) as read-only
' properties on the exam view model, so a view can bind to them. Each field has up to four
' properties: the raw value, a display label, an optional formatted string and a visibility flag.
' Value getters return a fixed placeholder in design mode and a blank value (Nothing, False or 0)
' when no teacher record is loaded; otherwise they read the record. Label, formatted and
' visibility getters first call a user hook keyed by the property name, and use their built-in
' default only when the hook gives no answer.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilExamViewModel

    ''' <summary>
    ''' The attribute ties the property to the BioText column of tblTeacher and carries a
    ''' 10000-character MaxLength. The getter itself never checks or trims the length.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            ' In design mode no teacher record exists, so a literal placeholder is returned before
            ' TeacherID_TeacherLK is touched. This lets a designer show sample text.
            If Bootstrapper.IsDesignMode = True Then Return "(BioText Value)"
            ' With no linked teacher the result is Nothing. The visibility check below treats
            ' Nothing the same as an empty string.
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.BioText
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that hook returns True. Otherwise it comes from
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim aRet As String = ""
            ' aRet starts as "" and is returned as the hook call leaves it. A hook that returns
            ' True without setting a label therefore yields whatever it left in aRet.
            If (UserGetLabelDsc("TeacherID_BioText", aRet) = False) Then
                ' "BioText" is the language key and "Bio Text" is the default text returned when
                ' no translation exists for that key.
                aRet = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' The user hook decides first: Hide and Show are final. Only Notspecified falls through to the
    ''' built-in rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        ' In Visual Basic, comparing a string with = "" is True for Nothing as
                        ' well as for an empty string. A missing teacher and a blank bio therefore
                        ' both hide the field in View mode.
                        If TeacherID_BioText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In every view mode other than View, the field is shown even when it is
                        ' empty.
                        Return True
                    End If
                ' Any result outside the three named members hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so the getter returns False both in design mode and when no
    ''' teacher is linked. Callers cannot tell "not set" apart from "no record".
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            If TeacherID_TeacherLK Is Nothing = True Then
                Return False
            Else
                Return TeacherID_TeacherLK.VisionModerator
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_VisionModerator", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' The hook can still hide or force this field. Under Notspecified, however, both branches of
    ''' the inner Select return True, so the flag is visible in every view mode whatever its value.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The View case and the Case Else give the same result. Hiding a False flag in
                    ' View mode would need a change here.
                    Select Case Me.ViewMode
                        Case BaseViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            ' As with VisionModerator, False stands for design mode, for a missing teacher and for
            ' a real False alike.
            If Bootstrapper.IsDesignMode = True Then Return False
            If TeacherID_TeacherLK Is Nothing = True Then
                Return False
            Else
                Return TeacherID_TeacherLK.VisionAdministrator
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_VisionAdministrator", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as VisionModerator_Visible: visible unless the hook returns Hide or an
    ''' unlisted value.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case BaseViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            ' The string literal is converted implicitly to Date when it is returned as Date?.
            ' This relies on Visual Basic's late string-to-date conversion, which depends on the
            ' current culture's parsing.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' Nothing becomes a Date? without a value. The HasValue checks in the formatted and
            ' visibility getters rely on that.
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSCheck
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted text is either supplied by the hook or built from the date. An unset date
    ''' gives "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim aRet As String = ""
            If (UserGetFormattedValue("TeacherID_DBSCheck", aRet) = False) Then
                ' The HasValue guard keeps a missing date as "" instead of formatting an empty
                ' nullable.
                If TeacherID_DBSCheck.HasValue = True Then
                    ' The pattern gives a two-digit day, the abbreviated month name in the current
                    ' UI culture and a two-digit year, joined by hyphens. The month text therefore
                    ' changes with the user's UI language, not with the formatting culture.
                    aRet = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return aRet
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSCheck", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in View mode, a date without a value hides the field. In all other modes
    ''' the field is always shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSCheck.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            ' Placeholder date for the designer, converted from the string in the same way as for
            ' DBSCheck.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSCheckSubmit
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same fallback chain as DBSCheck_Formatted: hook first, then the short day-month-year pattern
    ''' only when the date has a value.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim aRet As String = ""
            If (UserGetFormattedValue("TeacherID_DBSCheckSubmit", aRet) = False) Then
                If TeacherID_DBSCheckSubmit.HasValue = True Then
                    aRet = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return aRet
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSCheckSubmit", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' The field is hidden in View mode only when the submit date has no value, and only if the
    ''' hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSCheckSubmit.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a 30-character MaxLength for the reference. The getter returns the
    ''' stored text unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DBSCheckRef Value)"
            ' With no teacher linked the reference is Nothing, which the visibility rule below
            ' counts as empty.
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSCheckRef
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSCheckRef", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' A missing or empty reference hides the field only in View mode under Notspecified. Edit
    ''' modes keep it shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSCheckRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            ' Design-mode placeholder, implicitly converted from the string like the other dates
            ' in this class.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSFormSentToContactDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' An unset date yields "". A set date is formatted with the current UI culture, so the month
    ''' abbreviation follows the user's language.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim aRet As String = ""
            If (UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", aRet) = False) Then
                If TeacherID_DBSFormSentToContactDate.HasValue = True Then
                    aRet = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return aRet
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' As with the other nullable dates, HasValue decides visibility in View mode. Hook results
    ''' Hide and Show override this.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSFormSentToContactDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            ' Design mode returns the placeholder date before the teacher lookup is attempted.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSFormReturnedFromContactDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user hook can replace the whole string. The built-in format is used only when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim aRet As String = ""
            If (UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", aRet) = False) Then
                If TeacherID_DBSFormReturnedFromContactDate.HasValue = True Then
                    aRet = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return aRet
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the returned-from-contact date is unset. Otherwise the field is
    ''' visible unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a 255-character MaxLength. Nothing is returned when no teacher record
    ''' is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DBSCheckNotes Value)"
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.DBSCheckNotes
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_DBSCheckNotes", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' Uses the same string rule as BioText: Nothing or "" hides the notes in View mode only.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            ' Design-mode placeholder for the expiry date. Outside design mode an unlinked teacher
            ' gives a Date? without a value.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If TeacherID_TeacherLK Is Nothing = True Then
                Return Nothing
            Else
                Return TeacherID_TeacherLK.EWCRegistrationExpires
            End If
        End Get
    End Property
    ''' <summary>
    ''' The expiry date is rendered with the same dd-MMM-yy pattern as the DBS dates, so the century
    ''' is not shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim aRet As String = ""
            If (UserGetFormattedValue("TeacherID_EWCRegistrationExpires", aRet) = False) Then
                If TeacherID_EWCRegistrationExpires.HasValue = True Then
                    aRet = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
            End If
            Return aRet
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_EWCRegistrationExpires", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in View mode the expiry field is hidden when it has no date. Every other
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_EWCRegistrationExpires.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category is an Integer used as a bit set. The _Formatted getter tests single bits 1
    ''' through 4096.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' 0 is returned both in design mode and when no teacher is linked. That is the same
            ' value as a record with no category bits set.
            If Bootstrapper.IsDesignMode = True Then Return 0
            If TeacherID_TeacherLK Is Nothing = True Then
                Return 0
            Else
                Return TeacherID_TeacherLK.EWCRegistrationCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds a readable list of every category bit set in the value, joined with " And ". A value
    ''' with none of the tested bits set gives "".
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim aRet As String = ""
            ' When the hook supplies the text, none of the bit tests run.
            If (UserGetFormattedValue("TeacherID_EWCRegistrationCategory", aRet) = False) Then
                If (TeacherID_EWCRegistrationCategory And 0) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "None"
                End If
                ' Each test checks one bit, and the separator is added only once aRet already
                ' holds a name. For example, 9 (1 + 8) gives "SchoolTeacher And FE Teacher", and 6
                ' (2 + 4) gives "IndependantSchoolTeacher And Independent Special Post-16
                ' Institution Teacher".
                If (TeacherID_EWCRegistrationCategory And 1) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "SchoolTeacher"
                End If
                ' The tests are ordered 1, 1024, 128, 16, 2, 2048, 256, 32, 4, 4096, 512, 64, 8,
                ' not by numeric size. Names appear in that sequence, so 1024 is listed before 2
                ' when both are set.
                If (TeacherID_EWCRegistrationCategory And 1024) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 128) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Youth Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 16) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Principals and senior leaders in further education"
                End If
                If (TeacherID_EWCRegistrationCategory And 2) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "IndependantSchoolTeacher"
                End If
                If (TeacherID_EWCRegistrationCategory And 2048) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "FE Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 256) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 32) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Adult learning practitioners"
                End If
                If (TeacherID_EWCRegistrationCategory And 4) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Independent Special Post-16 Institution Teacher"
                End If
                If (TeacherID_EWCRegistrationCategory And 4096) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Youth Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 512) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Independent School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 64) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "Work Based Learning Practitioner"
                End If
                ' Bits above 4096, or other bits without a test here, are ignored. A value made
                ' only of such bits produces "".
                If (TeacherID_EWCRegistrationCategory And 8) <> 0 Then
                    If aRet <> "" Then aRet &= " And "
                    aRet &= "FE Teacher"
                End If
            End If
            ' The result is "" when the hook declines and no tested bit is set, including when the
            ' value is 0.
            Return aRet
        End Get
    End Property
    ''' <summary>
    ''' The fallback label uses the key "EWCRegistrationCategory" with the default text
    ''' "EWCRegistration Category".
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim aRet As String = ""
            If (UserGetLabelDsc("TeacherID_EWCRegistrationCategory", aRet) = False) Then
                aRet = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return aRet
        End Get
    End Property

    ''' <summary>
    ''' In View mode under Notspecified, a category of 0 hides the whole field. Any non-zero value
    ''' shows it, even one whose bits have no name above.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = BaseViewModeEnum.View Then
                        If TeacherID_EWCRegistrationCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each per-option flag consults the hook under its own name, formed from the field name plus
    ''' an option suffix. Under Notspecified it is always True, whatever the current value or view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the SchoolTeacher option (bit 1). The hook alone can hide it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The option name in the hook key has no spaces or hyphens, unlike the display text used in
    ''' the formatted string.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Youth Worker option (bit 128). Visible unless the hook returns Hide or a value outside the
    ''' three named members.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key uses the suffix PrincipalsAndSeniorLeadersInFE, which differs from the display
    ''' text "Principals and senior leaders in further education".
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key keeps the spelling IndependantSchoolTeacher exactly as the formatted text does.
    ''' A hook must match it character for character.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FE Learning Support Worker option (bit 2048). Hidden only by the hook.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School Learning Support Worker option (bit 256). Defaults to visible under Notspecified.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult learning practitioners option (bit 32). The same three-way rule as the other option
    ''' flags applies.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Independent Special Post-16 Institution Teacher option (bit 4). The hook key drops the
    ''' hyphen and spaces from the display name.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Youth Support Worker option (bit 4096). Visible by default regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Independent School Learning Support Worker option (bit 512). Like every option flag here, it
    ''' ignores whether the bit is set.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
