' Exposes fields of the teacher record reached through TeacherID_TeacherLK as read-only properties
' on the tuition applicant view model. Most fields come as a group: a value getter, a label, a
' visibility flag and, for dates and the category flags, a formatted string. Value getters return
' fixed placeholders in design mode and Nothing when no teacher object is loaded. Labels and
' formatted text first ask UserGetLabelDsc or UserGetFormattedValue, and use built-in text only
' when those return False. Visibility first asks UserCodeCheckVisibility; when it gives no answer,
' read-only views hide empty values and every other view mode shows them.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class TuitionApplicantViewModel


    Public ReadOnly Property TeacherID_BioText_Visible As Boolean
        Get
            ' Visibility is resolved in two stages. An explicit Hide or Show from
            ' UserCodeCheckVisibility always wins. Notspecified defers to the view mode. Any other
            ' result counts as hidden, so a new enum member hides the field until it is handled
            ' here.
            Select Case UserCodeCheckVisibility("TeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' VB string equality treats Nothing as equal to "", so this one test
                            ' hides the field both for empty bio text and for text that comes back
                            ' as Nothing.
                            If TeacherID_BioText = "" Then Return False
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
    ''' The value is read live from the teacher object on each get and is never cached here, so it
    ''' follows whatever TeacherID_TeacherLK returns at that moment.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            ' In design mode no teacher record is loaded, so a fixed False lets the designer
            ' render the field without touching TeacherID_TeacherLK.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' With no teacher object the result is False, the same value a teacher whose flag
                ' is cleared would give, so callers cannot tell the two cases apart from this
                ' property.
                If VMOwner Is Nothing Then Return False
                Return VMOwner.VisionModerator
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label is built in two steps, the same way as every other label in this class.
    ''' </summary>
    Public ReadOnly Property TeacherID_VisionModerator_Label() As String
        Get
            Dim Value As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label through Value; only when
            ' it returns False is the language lookup used, with "VisionModerator" as key and
            ' "Vision Moderator" as the text passed alongside it.
            If UserGetLabelDsc("TeacherID_VisionModerator", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            ' Unlike the date and text fields, a Boolean has no empty state, so read-only mode
            ' does not hide it when user code leaves visibility unspecified.
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so every view mode gives True here;
                    ' a mode-specific rule would be added as a Case above it.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors TeacherID_VisionModerator, reading the VisionAdministrator flag from the same
    ''' teacher object instead.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            ' Design mode gives a fixed False so the designer never needs a loaded teacher.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' A missing teacher object yields False rather than Nothing, because the property
                ' type is a plain Boolean.
                If VMOwner Is Nothing Then Return False
                Return VMOwner.VisionAdministrator
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label() As String
        Get
            Dim Value As String = ""
            ' User-supplied label text takes precedence; the language lookup with key
            ' "VisionAdministrator" runs only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("TeacherID_VisionAdministrator", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            ' Same two-stage rule as the moderator flag. Explicit Hide or Show decides first, and
            ' when nothing is specified the flag is shown in every view mode.
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, so Nothing can mean either that no teacher is loaded or that the teacher has
    ''' no date recorded.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A fixed placeholder date gives design-time bindings and the formatted property
                ' below something to display.
                Return CDate("01-Jan-2000")
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' Returning Nothing here makes HasValue False, which both the formatted and the
                ' visibility properties treat as an empty date.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.DBSCheck
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for display: user code may supply it first, otherwise the date is formatted
    ''' with the current UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim Value As String = ""
            ' When UserGetFormattedValue returns True, Value is returned exactly as that call left
            ' it, and the default date formatting is skipped.
            If UserGetFormattedValue("TeacherID_DBSCheck", Value) = False Then
                ' "dd-MMM-yy" gives a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year, joined by hyphens. A missing date leaves Value as "", never as
                ' Nothing.
                If TeacherID_DBSCheck.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheck", Value) = False Then
                ' The key and the fallback text are both "DBSCheck", so an untranslated label
                ' shows the raw field name.
                Value = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            ' Hide and Show from user code are final. With Notspecified, read-only views hide the
            ' field when no date is present, and editable views always show it so a date can be
            ' entered.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' HasValue is False both for a missing teacher object and for a
                            ' teacher without this date, so both cases hide the field in read-only
                            ' mode.
                            If TeacherID_DBSCheck.HasValue = False Then Return False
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
    ''' Same pattern as TeacherID_DBSCheck, reading the DBSCheckSubmit date from the teacher object.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder date, identical to the one used by the other date
                ' fields.
                Return CDate("01-Jan-2000")
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' With no teacher object the nullable result is Nothing, which the formatted and
                ' visibility properties read as no date.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.DBSCheckSubmit
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim Value As String = ""
            ' User-supplied formatting takes precedence. Otherwise a present date is shown as
            ' dd-MMM-yy in the UI culture, and an absent date gives "".
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", Value) = False Then
                If TeacherID_DBSCheckSubmit.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", Value) = False Then
                ' Falls back to a language lookup keyed "DBSCheckSubmit" only when UserGetLabelDsc
                ' returns False.
                Value = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            ' Same visibility rule as the other date fields: explicit user code first, then a
            ' read-only view hides the field when there is no date.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' Read-only mode hides the field when no date is recorded or no
                            ' teacher object is loaded.
                            If TeacherID_DBSCheckSubmit.HasValue = False Then Return False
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
    ''' The VSEditor attribute pairs this property with tblTeacher and DBSCheckRef and gives
    ''' MaxLength 30. This getter does not enforce that length; it passes the stored string through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' Design mode returns descriptive placeholder text, so a bound text control shows
            ' which field it is bound to.
            If Bootstrapper.IsDesignMode = True Then Return "(DBSCheckRef Value)"
            Dim VMOwner = TeacherID_TeacherLK
            ' No teacher object gives Nothing, which the visibility test below treats the same as
            ' an empty string.
            If VMOwner Is Nothing Then Return Nothing
            ' The teacher's stored value is returned as is, with no trimming or length check.
            Return VMOwner.DBSCheckRef
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label() As String
        Get
            Dim Value As String = ""
            ' UserGetLabelDsc can override the label; otherwise the language lookup uses key
            ' "DBSCheckRef".
            If UserGetLabelDsc("TeacherID_DBSCheckRef", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            ' Hide and Show from user code are final. With Notspecified, read-only mode hides an
            ' empty reference and all other modes show it.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' Because VB compares Nothing equal to "", this single test covers
                            ' both a blank reference and a missing teacher object.
                            If TeacherID_DBSCheckRef = "" Then Return False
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
    ''' Same nullable-date pattern, reading DBSFormSentToContactDate from the teacher object.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Fixed placeholder date for design mode, shared with the other date fields in
                ' this class.
                Return CDate("01-Jan-2000")
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' A missing teacher object gives Nothing, which downstream properties treat as no
                ' date.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.DBSFormSentToContactDate
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim Value As String = ""
            ' User code may supply the text first; only when it returns False is the default
            ' dd-MMM-yy formatting applied.
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", Value) = False Then
                ' The date is formatted only when HasValue is True; otherwise Value stays "".
                If TeacherID_DBSFormSentToContactDate.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", Value) = False Then
                ' The fallback text splits the name into words, giving "DBSForm Sent To Contact
                ' Date" when no translation or user label exists.
                Value = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            ' Same rule as the other dates: explicit Hide or Show wins, and otherwise read-only
            ' views hide a missing date.
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' A missing teacher object and a missing date look the same here; both
                            ' give HasValue False and hide the field in read-only mode.
                            If TeacherID_DBSFormSentToContactDate.HasValue = False Then Return False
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
    ''' Same nullable-date pattern, reading DBSFormReturnedFromContactDate from the teacher object.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-mode placeholder date, the same as for the other date fields.
                Return CDate("01-Jan-2000")
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' Nothing on a missing teacher keeps HasValue False for the formatted and
                ' visibility properties.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.DBSFormReturnedFromContactDate
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim Value As String = ""
            ' Skips the default formatting when UserGetFormattedValue returns True, and returns
            ' whatever that call left in Value.
            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", Value) = False Then
                ' Uses CurrentUICulture, not CurrentCulture, so the month abbreviation follows the
                ' UI language.
                If TeacherID_DBSFormReturnedFromContactDate.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", Value) = False Then
                ' The language key is the field name; the fallback text is its word-split form.
                Value = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            ' Explicit user-code visibility first; with Notspecified, read-only mode shows the
            ' field only when a date is present.
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' Editable modes skip this test, so an empty date field stays visible
                            ' there for entry.
                            If TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then Return False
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
    ''' The attribute gives MaxLength 255 for this notes field; the getter itself returns the stored
    ''' text without checking its length.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            ' Design mode returns descriptive placeholder text so the bound control shows which
            ' field it is.
            If Bootstrapper.IsDesignMode = True Then Return "(DBSCheckNotes Value)"
            Dim VMOwner = TeacherID_TeacherLK
            ' With no teacher object the notes are Nothing, which the visibility test treats as
            ' empty.
            If VMOwner Is Nothing Then Return Nothing
            Return VMOwner.DBSCheckNotes
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", Value) = False Then
                ' User label first; otherwise the language lookup with key "DBSCheckNotes" and
                ' text "DBSCheck Notes".
                Value = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            ' Same visibility rule as TeacherID_DBSCheckRef: user code decides first, and
            ' otherwise read-only views hide empty notes.
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' Nothing and "" both compare equal to "" in VB, so blank notes and a
                            ' missing teacher object are both hidden in read-only mode.
                            If TeacherID_DBSCheckNotes = "" Then Return False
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
    ''' Same nullable-date pattern, reading EWCRegistrationExpires from the teacher object.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Placeholder date for design mode, matching the other date fields.
                Return CDate("01-Jan-2000")
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' Nothing on a missing teacher makes the formatted text "" and hides the field in
                ' read-only mode.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.EWCRegistrationExpires
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim Value As String = ""
            ' User formatting is tried first; the default dd-MMM-yy text is used only when it
            ' returns False.
            If UserGetFormattedValue("TeacherID_EWCRegistrationExpires", Value) = False Then
                If TeacherID_EWCRegistrationExpires.HasValue Then Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationExpires", Value) = False Then
                ' Falls back to the language lookup keyed "EWCRegistrationExpires" when
                ' UserGetLabelDsc returns False.
                Value = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            ' Explicit Hide or Show from user code wins; otherwise a read-only view hides the
            ' field when there is no expiry date.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            If TeacherID_EWCRegistrationExpires.HasValue = False Then Return False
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
    ''' Returned as Integer rather than as the enum type, so the formatted property below can test
    ''' the value with bitwise And against each enum member.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns the None member of the enum as its placeholder category.
                Return TeacherModel.EWCRegistrationCategoryEnum.None
            Else
                Dim VMOwner = TeacherID_TeacherLK
                ' For an Integer property, Return Nothing yields 0, so a missing teacher object
                ' gives the category value 0.
                If VMOwner Is Nothing Then Return Nothing
                Return VMOwner.EWCRegistrationCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds display text from the category value by testing it against each enum member in turn
    ''' and joining the names of the members that match with " And ".
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim Value As String = ""
            ' When UserGetFormattedValue returns True, its Value is returned and none of the
            ' member tests below run.
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", Value) = False Then
                ' Each test uses bitwise And; the If passes when the result is non-zero. The tests
                ' run in a fixed order, and that order sets the order of names in the output.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None Then
                    ' A separator is added only when text is already present, so a single match
                    ' gives just its name with no leading " And ".
                    If Value <> "" Then Value &= " And "
                    Value &= "None"
                End If
                ' If the SchoolTeacher and FETeacher tests both pass and no other does, Value ends
                ' as "SchoolTeacher And FE Teacher", because SchoolTeacher is tested first.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher Then
                    If Value <> "" Then Value &= " And "
                    Value &= "SchoolTeacher"
                End If
                ' Display text here is a readable phrase and not the member name; some members
                ' below, such as SchoolTeacher, use the bare member name instead.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                ' Each matching member appends its own display text, so a value that matches
                ' several members lists all of them.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Youth Worker"
                End If
                ' The display text differs from the member name, so searching for the member name
                ' will not find this output string.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Principals and senior leaders in further education"
                End If
                ' The member name and its display text share the spelling "Independant", and the
                ' output uses it as is.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher Then
                    If Value <> "" Then Value &= " And "
                    Value &= "IndependantSchoolTeacher"
                End If
                ' Appends "FE Learning Support Worker" when this member's bits are present in the
                ' value.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "FE Learning Support Worker"
                End If
                ' Same append pattern; the order of these tests must not change if existing
                ' display strings are compared elsewhere.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "School Learning Support Worker"
                End If
                ' Appends "Adult learning practitioners", in lower-case wording, unlike most
                ' neighbouring entries.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Adult learning practitioners"
                End If
                ' Distinct from the earlier Independent Special Post-16 learning support worker
                ' entry; each member is tested on its own.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Independent Special Post-16 Institution Teacher"
                End If
                ' Appends "Youth Support Worker", a separate entry from the earlier "Youth
                ' Worker".
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Youth Support Worker"
                End If
                ' Same append pattern for the independent school learning support worker member.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Independent School Learning Support Worker"
                End If
                ' Appends "Work Based Learning Practitioner" when the test passes.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner Then
                    If Value <> "" Then Value &= " And "
                    Value &= "Work Based Learning Practitioner"
                End If
                ' This is the last test. If no test passed, Value stays "", and it is never
                ' Nothing.
                If TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher Then
                    If Value <> "" Then Value &= " And "
                    Value &= "FE Teacher"
                End If
            End If
            ' Returns either the user-formatted text or the joined names; these display strings
            ' are not passed through the language lookup.
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label() As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", Value) = False Then
                ' User label first; otherwise the language lookup with key
                ' "EWCRegistrationCategory".
                Value = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return Value
        End Get
    End Property

    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            ' User code decides first. With Notspecified, read-only views hide the field when the
            ' category equals None, and all other modes show it.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.VMViewMode.Readonly
                            ' The comparison uses plain equality, not a bitwise test, so any value
                            ' other than exactly None keeps the field visible in read-only mode.
                            If TeacherID_EWCRegistrationCategory = TeacherModel.EWCRegistrationCategoryEnum.None Then Return False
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
    ''' Visibility for the None member's own control. There is no view-mode or empty-value rule:
    ''' Notspecified shows it, and only an explicit Hide hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level properties, Notspecified does not look at ViewMode
                    ' here, so this control shows in read-only views as well.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-member visibility for SchoolTeacher. User code is asked with the field key plus the
    ''' member name as suffix, and Notspecified means shown.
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
    ''' Same per-member rule for IndependentSpecialPost16InstitutionLearningSupportWorker: only an
    ''' explicit Hide, or an unrecognised check result, hides it.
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

    ''' <summary>
    ''' Per-member visibility for YouthWorker, keyed as
    ''' TeacherID_EWCRegistrationCategory_YouthWorker when asking user code.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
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
    ''' Per-member visibility for PrincipalsAndSeniorLeadersInFE; it is shown unless user code
    ''' returns Hide or an unhandled result.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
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
    ''' The key passed to user code keeps the member's "Independant" spelling, so a user-code rule
    ''' must use that same spelling to match.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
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
    ''' Per-member visibility for FELearningSupportWorker, following the same rule as its
    ''' neighbours.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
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
    ''' Per-member visibility for SchoolLearningSupportWorker; Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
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
    ''' Per-member visibility for AdultLearningPractitioners; it does not depend on ViewMode or on
    ''' the current category value.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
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
    ''' Per-member visibility for IndependentSpecialPost16InstitutionTeacher, under the same
    ''' Hide/Show/Notspecified rule.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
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
    ''' Per-member visibility for YouthSupportWorker; the key is the field name joined to the member
    ''' name with an underscore.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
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
    ''' Per-member visibility for IndependentSchoolLearningSupportWorker; only explicit Hide or an
    ''' unrecognised result hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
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
    ''' Per-member visibility for WorkBasedLearningPractitioner. The formatted property also tests
    ''' FETeacher, but it has no per-member visibility property among these.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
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
