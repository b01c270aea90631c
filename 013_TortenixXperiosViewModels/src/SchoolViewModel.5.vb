' Exposes the manager's teacher record, read through Manager_TeacherLK, to the view as read-only
' properties. Each field has up to four properties: the raw value, a label, a visibility flag and,
' for dates and the category bit field, a display string. Values are read with a null-conditional,
' so a missing record yields Nothing, and Bootstrapper.IsDesignMode swaps in fixed placeholders
' instead. Labels and display strings first ask the user-customisation hooks UserGetLabelDsc and
' UserGetFormattedValue, and build built-in text only when those return False. Visibility first
' asks UserCodeCheckVisibility, and only a Notspecified answer lets ViewMode and, for most fields,
' the emptiness of the value decide.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.CoreModels

Partial Public Class SchoolViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

    ''' <summary>
    ''' The visibility rule copied by the *_Visible properties below. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins. Notspecified falls through to ViewMode, and any other result
    ''' hides the field. For example, Notspecified in Normal mode with Manager_Area Nothing gives
    ''' False, while Notspecified in any non-Normal mode gives True whatever Manager_Area holds.
    ''' </summary>
    Public ReadOnly Property Manager_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' In Normal mode an empty value is hidden rather than shown as a blank
                            ' entry; every other view mode shows the field even when it is empty.
                            If Manager_Area Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                ' Any result other than the three handled enum values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property




    ''' <summary>
    ''' The VSEditor attribute pairs this property with the Faculty column of tblTeacher; the value
    ''' itself is only read here, never written.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Manager_Faculty As Guid?
        Get
            ' In design mode a fixed placeholder Guid is returned without touching
            ' Manager_TeacherLK. Because the result is not Nothing, Manager_Faculty_Visible
            ' reports True in Normal mode while designing.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null-conditional returns Nothing when Manager_TeacherLK is Nothing, so a missing
            ' teacher record and an unset faculty look the same to callers.
            Return Manager_TeacherLK?.Faculty

        End Get
    End Property


    ''' <summary>
    ''' Label text follows the same two-step lookup as every *_Label property in this file: a
    ''' user-supplied description first, then the language table.
    ''' </summary>
    Public ReadOnly Property Manager_Faculty_Label As String
        Get
            Dim label$ = ""

            ' When UserGetLabelDsc returns True, label is returned as it stands after that call.
            ' When it returns False, the language lookup for key Faculty is used, with "Faculty"
            ' passed as the default text.
            If UserGetLabelDsc("Manager_Faculty", label) = False Then
                label = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If

            Return label
        End Get
    End Property


    ''' <summary>
    ''' Same decision order as Manager_Area_Visible, keyed by "Manager_Faculty".
    ''' </summary>
    Public ReadOnly Property Manager_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Faculty is a nullable Guid, so Is Nothing covers both a missing
                            ' teacher record and an empty column; either hides the field in Normal
                            ' mode.
                            If Manager_Faculty Is Nothing Then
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
    ''' Bound by its attribute to the LineManager column of tblTeacher and, like Faculty, exposed as
    ''' a nullable Guid.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Manager_LineManager As Guid?
        Get
            ' The design-time placeholder keeps the value non-Nothing, so the field stays visible
            ' in the designer under Normal mode.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Yields Nothing when no teacher record is loaded through Manager_TeacherLK.
            Return Manager_TeacherLK?.LineManager

        End Get
    End Property


    Public ReadOnly Property Manager_LineManager_Label As String
        Get
            Dim label$ = ""

            ' User-supplied description first; otherwise the LineManager language key with "Line
            ' Manager" as the default text.
            If UserGetLabelDsc("Manager_LineManager", label) = False Then
                label = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_LineManager_Visible As Boolean
        Get
            ' Decision order: explicit Hide or Show first, then ViewMode, with unknown results
            ' hidden.
            Select Case UserCodeCheckVisibility("Manager_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A Nothing line manager, whether from a missing record or an unset
                            ' column, hides the field in Normal mode only.
                            If Manager_LineManager Is Nothing Then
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
    ''' MaxLength:=1000 in the attribute is the only length limit stated here; this getter does not
    ''' trim or check the length.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property Manager_TeacherQualification As String
        Get
            ' The placeholder text is not empty, so Manager_TeacherQualification_Visible treats
            ' the field as filled while designing.
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherQualification Value)"
            End If

            ' Returns Nothing, not "", when Manager_TeacherLK is Nothing.
            Return Manager_TeacherLK?.TeacherQualification

        End Get
    End Property


    Public ReadOnly Property Manager_TeacherQualification_Label As String
        Get
            Dim label$ = ""

            ' User description first; otherwise the TeacherQualification key with "Teacher
            ' Qualification" as the default text.
            If UserGetLabelDsc("Manager_TeacherQualification", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' VB's = "" comparison treats Nothing as equal to the empty string. So
                            ' this hides the field both for an empty qualification and for the
                            ' Nothing returned when no teacher record is loaded.
                            If Manager_TeacherQualification = "" Then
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
    ''' Free text bound to the BioText column, with the attribute giving MaxLength:=10000.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property Manager_BioText As String
        Get
            ' Design-time placeholder text, non-empty so the field counts as filled.
            If Bootstrapper.IsDesignMode Then
                Return "(BioText Value)"
            End If

            ' Nothing when no teacher record is present.
            Return Manager_TeacherLK?.BioText

        End Get
    End Property


    Public ReadOnly Property Manager_BioText_Label As String
        Get
            Dim label$ = ""

            ' User description first; otherwise the BioText key with "Bio Text" as the default
            ' text.
            If UserGetLabelDsc("Manager_BioText", label) = False Then
                label = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' As with the qualification, both "" and Nothing hide the biography in
                            ' Normal mode, because VB string equality treats them alike.
                            If Manager_BioText = "" Then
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
    ''' Boolean flag bound to the VisionModerator column; design mode returns False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Manager_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The null-conditional read is converted to Boolean on return.
            Return Manager_TeacherLK?.VisionModerator

        End Get
    End Property


    Public ReadOnly Property Manager_VisionModerator_Label As String
        Get
            Dim label$ = ""

            ' User description first; otherwise the VisionModerator key with "Vision Moderator" as
            ' the default text.
            If UserGetLabelDsc("Manager_VisionModerator", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_VisionModerator_Visible As Boolean
        Get
            ' Unlike the value-backed fields, this flag has no empty state to test.
            Select Case UserCodeCheckVisibility("Manager_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified both ViewMode branches return True, so the flag is shown
                    ' whether it is True or False; only Hide or an unhandled result hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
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
    ''' Boolean flag bound to the VisionAdministrator column; design mode returns False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Manager_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The null-conditional read is converted to Boolean on return.
            Return Manager_TeacherLK?.VisionAdministrator

        End Get
    End Property


    Public ReadOnly Property Manager_VisionAdministrator_Label As String
        Get
            Dim label$ = ""

            ' User description first; otherwise the VisionAdministrator key with "Vision
            ' Administrator" as the default text.
            If UserGetLabelDsc("Manager_VisionAdministrator", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with VisionModerator, Notspecified shows the flag in every view mode and
                    ' never looks at its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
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
    ''' Nullable date bound to the DBSCheck column; Nothing means no date recorded or no teacher
    ''' record.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Manager_DBSCheck As Date?
        Get
            ' CDate parses the placeholder text using the current culture's date rules, giving the
            ' designer a non-Nothing date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSCheck

        End Get
    End Property


    ''' <summary>
    ''' Display text for the DBS check date. A user formatter takes precedence; otherwise a short
    ''' day-month-year form is built, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheck_Formatted As String
        Get
            Dim formatted$ = ""

            ' When UserGetFormattedValue returns True, formatted is returned as it stands after
            ' that call and the built-in format is skipped.
            If UserGetFormattedValue("Manager_DBSCheck", formatted) = False Then
                ' The dd-MMM-yy pattern, applied with the thread's UI culture, gives a two-digit
                ' day, the culture's abbreviated month name and a two-digit year joined by
                ' hyphens. A Nothing date leaves formatted as "".
                If Manager_DBSCheck IsNot Nothing Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSCheck)
            End If

            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheck_Label As String
        Get
            Dim label$ = ""

            ' User description first; otherwise the DBSCheck key with "DBSCheck" as the default
            ' text.
            If UserGetLabelDsc("Manager_DBSCheck", label) = False Then
                label = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A Nothing date hides the field in Normal mode; other modes show it
                            ' so a date can still be seen or entered.
                            If Manager_DBSCheck Is Nothing Then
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
    ''' Nullable date bound to the DBSCheckSubmit column, handled exactly like Manager_DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Manager_DBSCheckSubmit As Date?
        Get
            ' Fixed design-time date parsed by CDate with the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSCheckSubmit

        End Get
    End Property


    ''' <summary>
    ''' Same precedence as Manager_DBSCheck_Formatted: user formatter, then dd-MMM-yy in the UI
    ''' culture, then "" for no date.
    ''' </summary>
    Public ReadOnly Property Manager_DBSCheckSubmit_Formatted As String
        Get
            Dim formatted$ = ""

            If UserGetFormattedValue("Manager_DBSCheckSubmit", formatted) = False Then
                ' The culture comes from CurrentUICulture, not CurrentCulture, so month names
                ' follow the interface language.
                If Manager_DBSCheckSubmit IsNot Nothing Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSCheckSubmit)
            End If

            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckSubmit_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_DBSCheckSubmit", label) = False Then
                ' User description first; otherwise the DBSCheckSubmit key with "DBSCheck Submit"
                ' as the default text.
                label = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden in Normal mode while no submission date exists.
                            If Manager_DBSCheckSubmit Is Nothing Then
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
    ''' Reference text bound to DBSCheckRef, with the attribute giving MaxLength:=30.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Manager_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckRef Value)"
            End If

            ' Nothing when Manager_TeacherLK is Nothing.
            Return Manager_TeacherLK?.DBSCheckRef

        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckRef_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_DBSCheckRef", label) = False Then
                ' User description first; otherwise the DBSCheckRef key with "DBSCheck Ref" as the
                ' default text.
                label = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Both an empty reference and a Nothing one hide the field in Normal
                            ' mode, since VB's = "" treats them as equal.
                            If Manager_DBSCheckRef = "" Then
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
    ''' Nullable date bound to DBSFormSentToContactDate; Nothing means the date is absent.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Manager_DBSFormSentToContactDate As Date?
        Get
            ' Design-time placeholder parsed with the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSFormSentToContactDate

        End Get
    End Property


    ''' <summary>
    ''' User formatter first, then dd-MMM-yy in the UI culture; "" when the date is Nothing and no
    ''' user formatter applies.
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormSentToContactDate_Formatted As String
        Get
            Dim formatted$ = ""

            If UserGetFormattedValue("Manager_DBSFormSentToContactDate", formatted) = False Then
                If Manager_DBSFormSentToContactDate IsNot Nothing Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSFormSentToContactDate)
            End If

            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_DBSFormSentToContactDate_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_DBSFormSentToContactDate", label) = False Then
                ' User description first; otherwise the DBSFormSentToContactDate key with "DBSForm
                ' Sent To Contact Date" as the default text.
                label = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' With no sent date, the field is hidden in Normal mode but shown in
                            ' other modes.
                            If Manager_DBSFormSentToContactDate Is Nothing Then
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
    ''' Nullable date bound to DBSFormReturnedFromContactDate, handled like the sent date above.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate As Date?
        Get
            ' Design-time placeholder parsed with the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.DBSFormReturnedFromContactDate

        End Get
    End Property


    ''' <summary>
    ''' User formatter first, then dd-MMM-yy in the UI culture, else "".
    ''' </summary>
    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim formatted$ = ""

            If UserGetFormattedValue("Manager_DBSFormReturnedFromContactDate", formatted) = False Then
                If Manager_DBSFormReturnedFromContactDate IsNot Nothing Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DBSFormReturnedFromContactDate)
            End If

            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_DBSFormReturnedFromContactDate", label) = False Then
                ' User description first; otherwise the DBSFormReturnedFromContactDate key with
                ' "DBSForm Returned From Contact Date" as the default text.
                label = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' With no returned date, the field is hidden in Normal mode only.
                            If Manager_DBSFormReturnedFromContactDate Is Nothing Then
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
    ''' Notes text bound to DBSCheckNotes, with the attribute giving MaxLength:=255.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Manager_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckNotes Value)"
            End If

            ' Nothing when no teacher record is loaded.
            Return Manager_TeacherLK?.DBSCheckNotes

        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckNotes_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_DBSCheckNotes", label) = False Then
                ' User description first; otherwise the DBSCheckNotes key with "DBSCheck Notes" as
                ' the default text.
                label = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' "" and Nothing both count as empty here and hide the notes in Normal
                            ' mode.
                            If Manager_DBSCheckNotes = "" Then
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
    ''' Nullable expiry date bound to EWCRegistrationExpires.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property Manager_EWCRegistrationExpires As Date?
        Get
            ' Design-time placeholder parsed with the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Manager_TeacherLK?.EWCRegistrationExpires

        End Get
    End Property


    ''' <summary>
    ''' User formatter first, then dd-MMM-yy in the UI culture, else "".
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationExpires_Formatted As String
        Get
            Dim formatted$ = ""

            If UserGetFormattedValue("Manager_EWCRegistrationExpires", formatted) = False Then
                If Manager_EWCRegistrationExpires IsNot Nothing Then formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_EWCRegistrationExpires)
            End If

            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_EWCRegistrationExpires_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_EWCRegistrationExpires", label) = False Then
                ' User description first; otherwise the EWCRegistrationExpires key with
                ' "EWCRegistration Expires" as the default text.
                label = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If

            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A Nothing expiry date hides the field in Normal mode.
                            If Manager_EWCRegistrationExpires Is Nothing Then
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
    ''' An Integer holding TeacherModel.EWCRegistrationCategoryEnum values combined as bits, so
    ''' several categories can be set at once; design mode returns 0, meaning no bits set.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property Manager_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            Return Manager_TeacherLK?.EWCRegistrationCategory

        End Get
    End Property



    ''' <summary>
    ''' Turns the category bits into readable text. Each category whose bits are present is appended
    ''' in the fixed order below, with " And " between entries. For example, a value with the
    ''' SchoolTeacher and FETeacher bits set yields "SchoolTeacher And FE Teacher". The text is
    ''' fixed here and not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_Formatted As String
        Get
            Dim formatted$ = ""

            ' A True result from UserGetFormattedValue skips the whole bit scan, and formatted is
            ' returned as that call left it.
            If UserGetFormattedValue("Manager_EWCRegistrationCategory", formatted) = False Then
                ' Unlike every test below, this one passes when any bit of None is set, rather
                ' than requiring all of its bits.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) <> 0 Then
                    ' The separator is added only once something is already in formatted, so the
                    ' first match never starts with " And ".
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "None"
                End If
                ' Each remaining test requires all bits of the category to be set, by masking the
                ' value and comparing the result with the category itself.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) = TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "SchoolTeacher"
                End If
                ' The displayed name differs from the enum member name, so renaming the member
                ' does not change the text shown.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker) = TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) = TeacherModel.EWCRegistrationCategoryEnum.YouthWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Youth Worker"
                End If
                ' Display text here is written out in full rather than derived from the member
                ' name.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalandSeniorLeadersinFE) = TeacherModel.EWCRegistrationCategoryEnum.PrincipalandSeniorLeadersinFE Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Principals and senior leaders in further education"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolTeacher) = TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolTeacher Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "IndependantSchoolTeacher"
                End If
                ' The order of these tests fixes the order of names in the output, regardless of
                ' the order in which bits were set.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) = TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "FE Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) = TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "School Learning Support Worker"
                End If
                ' Adult learning practitioners follows the same all-bits test and " And " joining.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) = TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Adult learning practitioners"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) = TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Independent Special Post-16 Institution Teacher"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) = TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Youth Support Worker"
                End If
                ' Output text for this member is spelled differently from the member name.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolLearningSupportWorker) = TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolLearningSupportWorker Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Independent School Learning Support Worker"
                End If
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) = TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "Work Based Learning Practitioner"
                End If
                ' FETeacher is tested last, so when present it always ends the list.
                If (Manager_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) = TeacherModel.EWCRegistrationCategoryEnum.FETeacher Then
                    If formatted <> "" Then formatted &= " And "
                    formatted &= "FE Teacher"
                End If

            End If
            ' When no category bits match and no user formatter applies, "" is returned.
            Return formatted
        End Get
    End Property


    Public ReadOnly Property Manager_EWCRegistrationCategory_Label As String
        Get
            Dim label$ = ""

            If UserGetLabelDsc("Manager_EWCRegistrationCategory", label) = False Then
                ' User description first; otherwise the EWCRegistrationCategory key with
                ' "EWCRegistration Category" as the default text.
                label = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property Manager_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Zero means no category bits are set, so the field is hidden in
                            ' Normal mode; any non-zero combination shows it.
                            If Manager_EWCRegistrationCategory = 0 Then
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
    ''' Visibility of the single None option within the category field. Only UserCodeCheckVisibility
    ''' can hide it; Notspecified shows it in every view mode, whatever bits are set.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode or value test here, unlike the field-level visibility above.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the SchoolTeacher option, decided only by UserCodeCheckVisibility, with
    ''' Notspecified treated as shown.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_SchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Independent Special Post-16 learning-support option, using the same rule:
    ''' Hide or an unknown result hides it, Show or Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the YouthWorker option, using the same rule as the other per-option
    ''' properties; it does not depend on the current category value.
    ''' </summary>
    Public ReadOnly Property Manager_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EWCRegistrationCategory_YouthWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
