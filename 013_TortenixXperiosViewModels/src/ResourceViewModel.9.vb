' Exposes read-only fields of the teacher record reached through TeacherID_TeacherLK as display
' properties of ResourceViewModel. Most fields come as a group: a value property, a _Label
' caption, a _Visible flag, and, for dates and the registration category, a _Formatted string.
' Label, format and visibility each ask a user hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and use their own built-in rule only when the hook gives no answer. The
' built-in visibility rule depends on ViewMode: in ViewValue mode an empty field is hidden, and in
' other modes it is shown. Nothing is cached, so every get reads the current lookup and ViewMode
' again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' TeacherID_Area itself is not declared in this part of the class, but it is used as the
    ''' emptiness test: when the hook gives Notspecified and the card is in ViewValue mode, a
    ''' Nothing area hides the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            ' The hook's answer wins. Hide and Show are final, and only Notspecified falls through
            ' to the mode-based default below.
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Any mode other than ViewValue shows the field whether it is filled or not.
                    ' Only read-only value viewing hides empty fields.
                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        Return Not (TeacherID_Area Is Nothing)
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility value added later defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the Faculty column of tblTeacher. The getter only
    ''' reads and does not write back.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            ' In design mode a fixed placeholder is returned without touching the lookup, so a
            ' designer can render the card with no loaded record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional yields Nothing when TeacherID_TeacherLK is Nothing, so a
                ' missing teacher and a teacher with no faculty look the same to the visibility
                ' rule.
                Return TeacherID_TeacherLK?.Faculty
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim tmp As String = ""
            ' UserGetLabelDsc fills tmp when it returns True. When it returns False, the caption
            ' comes from the language table under key "Faculty", with the English text as the
            ' fallback.
            If Not UserGetLabelDsc("TeacherID_Faculty", tmp) Then tmp = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' A Nothing faculty hides the field only in ViewValue mode, and this also
                        ' covers the case where no teacher lookup is loaded.
                        Return Not (TeacherID_Faculty Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the LineManager column of tblTeacher. Like Faculty, it returns a nullable Guid, so
    ''' absence is representable.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing both when no lookup is loaded and when the stored line manager
                ' is empty.
                Return TeacherID_TeacherLK?.LineManager
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim tmp As String = ""
            ' When the hook declines, the caption falls back to the language key "LineManager",
            ' with "Line Manager" as the default text.
            If Not UserGetLabelDsc("TeacherID_LineManager", tmp) Then tmp = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' In ViewValue mode the row disappears when no line manager is set.
                        Return Not (TeacherID_LineManager Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1000 is metadata on the attribute. This getter itself does not truncate or check
    ''' the length.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode a literal placeholder string is shown in place of real data.
                Return "(TeacherQualification Value)"
            Else
                ' May return Nothing for a missing lookup or a null column; the visibility test
                ' below treats both as empty.
                Return TeacherID_TeacherLK?.TeacherQualification
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            Dim tmp As String = ""
            ' The label hook is asked first, and the language key "TeacherQualification" is used
            ' only when it returns False.
            If Not UserGetLabelDsc("TeacherID_TeacherQualification", tmp) Then tmp = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' In Visual Basic, string = treats Nothing as equal to "", so a null
                        ' qualification and an empty one both hide the field in ViewValue mode.
                        Return Not (TeacherID_TeacherQualification = "")
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BioText allows up to 10000 characters according to the attribute metadata, the largest limit
    ''' in this group.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BioText Value)"
            Else
                ' Null-conditional read, so no exception is raised when the teacher lookup is
                ' Nothing.
                Return TeacherID_TeacherLK?.BioText
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback caption is "Bio Text" under the key "BioText".
            If Not UserGetLabelDsc("TeacherID_BioText", tmp) Then tmp = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' Only null or zero-length text hides the field. Text made of spaces
                        ' compares unequal to "" and stays visible.
                        Return Not (TeacherID_BioText = "")
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean field from tblTeacher; unlike the Guid and Date fields, it cannot report
    ''' absence.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) coalesces the Nothing produced by a missing lookup to False, so the
                ' property never returns Nothing.
                Return If(TeacherID_TeacherLK?.VisionModerator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback caption "Vision Moderator" comes from the language key
            ' "VisionModerator".
            If Not UserGetLabelDsc("TeacherID_VisionModerator", tmp) Then tmp = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields, Notspecified shows this flag in every ViewMode, because a
    ''' Boolean has no empty state to hide on; a False value is still displayed.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' No ViewMode check here, so the flag appears even when viewing values.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' As with VisionModerator, a missing lookup reads as False and cannot be told
                ' apart from a stored False.
                Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionAdministrator", tmp) Then tmp = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the Boolean pattern: Hide or Show from the hook, otherwise shown in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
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
    ''' A nullable Date, so a check that was never recorded is represented as Nothing rather than as
    ''' a default date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the lookup is absent or the column is null; the formatter and the
                ' visibility rule both rely on this.
                Return TeacherID_TeacherLK?.DBSCheck
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the whole display string. Otherwise a non-Nothing date is
    ''' formatted, and Nothing yields "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheck", tmp) Then
                If Not TeacherID_DBSCheck Is Nothing Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year. Using CurrentUICulture means the month abbreviation follows
                    ' the UI language, not the formatting culture.
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback caption is "DBSCheck", the same text as its key, because no spaced form
            ' is supplied here.
            If Not UserGetLabelDsc("TeacherID_DBSCheck", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' In ViewValue mode the row is hidden when no check date exists.
                        Return Not (TeacherID_DBSCheck Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read through the same null-conditional path as the other DBS dates.
                Return TeacherID_TeacherLK?.DBSCheckSubmit
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same two-step rule as the other date strings: the hook first, then the dd-MMM-yy pattern in
    ''' the UI culture, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", tmp) Then
                If Not TeacherID_DBSCheckSubmit Is Nothing Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' A Nothing submit date hides this row in ViewValue mode independently of
                        ' the DBSCheck row, so one can show while the other hides.
                        Return Not (TeacherID_DBSCheckSubmit Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The reference is limited to 30 characters by attribute metadata only.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckRef Value)"
            Else
                ' May be Nothing, which the visibility check treats the same as "".
                Return TeacherID_TeacherLK?.DBSCheckRef
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckRef", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' A null or empty reference hides the field when viewing values; in
                        ' edit-style modes it stays visible so it can be seen empty.
                        Return Not (TeacherID_DBSCheckRef = "")
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no lookup is loaded or no date was stored.
                Return TeacherID_TeacherLK?.DBSFormSentToContactDate
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", tmp) Then
                If Not TeacherID_DBSFormSentToContactDate Is Nothing Then
                    ' Formatted only when a date is present, so a missing date yields "" rather
                    ' than a formatted default date.
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback caption "DBSForm Sent To Contact Date" is used only when the label hook
            ' returns False.
            If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' Hidden in ViewValue mode when the sent date is missing.
                        Return Not (TeacherID_DBSFormSentToContactDate Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Follows the sent-date pattern for the return side of the form.
                Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", tmp) Then
                If Not TeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                    ' The culture is read from the current thread on each get, so a change of UI
                    ' culture takes effect at the next read.
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' Nothing hides this row only in ViewValue mode; other modes show it
                        ' empty.
                        Return Not (TeacherID_DBSFormReturnedFromContactDate Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes are capped at 255 characters by the attribute metadata.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DBSCheckNotes Value)"
            Else
                ' Returns Nothing for a missing lookup, which the "" comparison below also treats
                ' as empty.
                Return TeacherID_TeacherLK?.DBSCheckNotes
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", tmp) Then tmp = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' Null and zero-length notes are both hidden when viewing values, through
                        ' VB string equality.
                        Return Not (TeacherID_DBSCheckNotes = "")
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The expiry is a nullable Date and follows the same formatting and visibility rules as the
    ''' DBS dates.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TeacherID_TeacherLK?.EWCRegistrationExpires
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim tmp As String = ""
            If Not UserGetFormattedValue("TeacherID_EWCRegistrationExpires", tmp) Then
                If Not TeacherID_EWCRegistrationExpires Is Nothing Then
                    ' Uses the same dd-MMM-yy display pattern as the DBS dates, so all dates in
                    ' this group render alike.
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
            End If
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim tmp As String = ""
            If Not UserGetLabelDsc("TeacherID_EWCRegistrationExpires", tmp) Then tmp = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' In ViewValue mode the expiry row is hidden when no expiry date is
                        ' stored.
                        Return Not (TeacherID_EWCRegistrationExpires Is Nothing)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An Integer used as a set of bit flags; the _Formatted property decodes the bits 1 through
    ''' 4096.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' A missing lookup coalesces to 0, so "no teacher" and "no categories" give the
                ' same value here.
                Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim tmp As String = ""
            ' When the hook declines, each flag test that matches appends a name joined by " And
            ' ". Names appear in the order tested here, not by bit value: 130 (128+2) gives "Youth
            ' Worker And IndependantSchoolTeacher".
            If Not UserGetFormattedValue("TeacherID_EWCRegistrationCategory", tmp) Then
                If (TeacherID_EWCRegistrationCategory And 0) Then
                    ' The separator is added only when tmp already holds a name, so a single flag
                    ' gives just its name with no leading " And ".
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "None"
                End If
                ' Relies on implicit Integer-to-Boolean conversion: any nonzero result of the And
                ' counts as True.
                If (TeacherID_EWCRegistrationCategory And 1) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "SchoolTeacher"
                End If
                ' 1024 is tested before 128 and 2, so any of those present come after this name in
                ' the output.
                If (TeacherID_EWCRegistrationCategory And 1024) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 128) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Youth Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 16) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Principals and senior leaders in further education"
                End If
                If (TeacherID_EWCRegistrationCategory And 2) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "IndependantSchoolTeacher"
                End If
                ' Example: 2048+8 = 2056 gives "FE Learning Support Worker And FE Teacher",
                ' because 2048 is tested before 8.
                If (TeacherID_EWCRegistrationCategory And 2048) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "FE Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 256) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 32) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Adult learning practitioners"
                End If
                If (TeacherID_EWCRegistrationCategory And 4) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Independent Special Post-16 Institution Teacher"
                End If
                ' 4096 is the highest bit tested. Higher bits add no text, so a value made only of
                ' higher bits returns "".
                If (TeacherID_EWCRegistrationCategory And 4096) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Youth Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 512) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Independent School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And 64) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "Work Based Learning Practitioner"
                End If
                ' Bit 8 is tested last, so "FE Teacher" always ends the string when it is present:
                ' 9 (1+8) gives "SchoolTeacher And FE Teacher".
                If (TeacherID_EWCRegistrationCategory And 8) Then
                    If tmp <> "" Then tmp = tmp & " And "
                    tmp = tmp & "FE Teacher"
                End If
            End If
            ' Returns "" when the value is 0 or when none of the tested bits is set and the hook
            ' supplied nothing.
            Return tmp
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim tmp As String = ""
            ' The fallback caption is "EWCRegistration Category", under the key
            ' "EWCRegistrationCategory".
            If Not UserGetLabelDsc("TeacherID_EWCRegistrationCategory", tmp) Then tmp = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            Return tmp
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode <> RecordCardViewMode.ViewValue Then
                        Return True
                    Else
                        ' A value of 0, which also covers a missing lookup, hides the category
                        ' field in ViewValue mode.
                        Return Not (TeacherID_EWCRegistrationCategory = 0)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual option named None under its own hook key. Notspecified shows it
    ''' in every mode, whatever the stored bits are.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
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
    ''' The per-option visibility for SchoolTeacher depends only on the hook, not on whether bit 1
    ''' is set.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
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
    ''' Uses the longest option key; the hook must be asked with exactly this string to hide or
    ''' force-show this option.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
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
