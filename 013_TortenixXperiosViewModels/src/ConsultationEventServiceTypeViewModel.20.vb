' Exposes fields of the teacher record reached through TeacherID_TeacherLK as read-only,
' display-ready properties on ConsultationEventServiceTypeViewModel. Each field follows one
' pattern: a raw value property returns early in design mode and otherwise reads through the
' null-conditional lookup. Optional Formatted, Label and Visible companions first ask a user hook
' keyed by the property name (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility),
' and fall back to built-in behaviour only when that hook does not decide. The Visible companions
' combine the hook's answer with Me.ViewMode and the raw value, so in Display mode empty fields
' drop out. The EWC registration category is treated as a bit set, turned into joined text plus
' one visibility switch per flag.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel


    ''' <summary>
    ''' The raw value is the DBSFormSentToContactDate member of the object behind
    ''' TeacherID_TeacherLK. The ?. operator turns a missing lookup into Nothing, so callers get a
    ''' Date? without a value instead of an exception. The attribute carries the table and column
    ''' names, which match the member read here.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The property is typed Date?, so this string is turned into a Date by Visual
                ' Basic's implicit conversion before it is returned. The early return keeps
                ' design-time rendering from touching the lookup at all.
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            ' Dsc starts empty, so when the hook declines and the date has no value, the result is
            ' an empty string rather than Nothing.
            Dim Dsc As String = ""
            ' The user hook gets the first say. When UserGetFormattedValue returns True, whatever
            ' text is then in Dsc is returned unchanged and the date is never read.
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", Dsc) = False Then
                If TeacherID_DBSFormSentToContactDate.HasValue = True Then
                    ' Boxing a Date? that has a value yields the plain Date, so the custom pattern
                    ' applies: a two-digit day, the abbreviated month name, and a two-digit year,
                    ' joined by hyphens. The month name comes from the calling thread's UI
                    ' culture, not CurrentCulture, so it follows the display language.
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim Dsc As String = ""
            ' Label lookup has two tiers. The hook is keyed by the full property name with the
            ' TeacherID_ prefix, while the language table is keyed by the bare column name. Two
            ' fields from different lookups that share a column name would therefore share a
            ' language entry but not a hook entry.
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", Dsc) = False Then
                ' The second argument is English text passed along with the key; here it is the
                ' column name split at its capitals.
                Dsc = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get

            ' Visibility is decided in order. An explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright. Only Notspecified falls through to the
            ' built-in rule, and any other enum value hides the field through Case Else.
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Any ViewMode other than Display keeps the field visible even when it is
                    ' empty. In Display mode, a lookup that is Nothing also counts as empty,
                    ' because the raw property then returns a Date? with no value.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_DBSFormSentToContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Read the same way as the sent date above, but from the DBSFormReturnedFromContactDate
    ''' member. The two dates are read independently, and nothing here relates one to the other or
    ''' checks their order.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim Dsc As String = ""
            ' The key passed to the hook must match the property name exactly. If the property is
            ' renamed without updating this string, any hook entry for it stops being found and
            ' the built-in format is used instead.
            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", Dsc) = False Then
                If TeacherID_DBSFormReturnedFromContactDate.HasValue = True Then
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get

            ' A Hide or Show answer from the hook applies in every ViewMode. Only the Notspecified
            ' branch looks at ViewMode or the value.
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Each Visible property checks only its own value. In Display mode a missing
                    ' returned date hides this row even while the sent date row is shown.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' The attribute carries MaxLength:=255 alongside the table and column. The getter itself does
    ''' no trimming or length check: it returns the lookup's string unchanged, or Nothing when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed non-empty text built from the column name, so the
                ' Display-mode emptiness test below lets the field show.
                Return "(DBSCheckNotes Value)"
            End If
            Return TeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim Dsc As String = ""
            ' Same two-tier rule as the other labels: a True from UserGetLabelDsc keeps its text,
            ' and otherwise the language entry "DBSCheckNotes" is used.
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return Dsc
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

                    ' For strings, Visual Basic's = treats Nothing as equal to the empty string.
                    ' So a missing lookup and a blank note both hide the field in Display mode.
                    ' Text made only of spaces is not equal to the empty string, and keeps the
                    ' field visible.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_DBSCheckNotes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' This value is read through the same null-conditional path. It is only carried and formatted
    ''' here; nothing in these properties compares it with the current date.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim Dsc As String = ""
            ' Unless the hook supplies text, the Formatted result is empty exactly when the raw
            ' expiry date has no value.
            If UserGetFormattedValue("TeacherID_EWCRegistrationExpires", Dsc) = False Then
                If TeacherID_EWCRegistrationExpires.HasValue = True Then
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_EWCRegistrationExpires", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get

            ' The hook key "TeacherID_EWCRegistrationExpires" is shared with the Formatted and
            ' Label companions. A single rule name can therefore steer text, label and visibility
            ' for this field.
            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_EWCRegistrationExpires.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this one is a plain Integer. If(…, 0) collapses the nullable
    ''' result of ?. into 0, so callers cannot tell a missing lookup from a value with no categories
    ''' set.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 0, a value with no bits set. The Display-mode Visible rule
                ' below treats it as empty.
                Return 0
            End If
            Return If(TeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim Dsc As String = ""
            ' The built-in text treats the value as a bit set. Each enum member is tested with a
            ' bitwise And, and every member whose bits overlap the value is appended, joined by "
            ' And ".
            If UserGetFormattedValue("TeacherID_EWCRegistrationCategory", Dsc) = False Then

                ' The separator is added only once Dsc is non-empty, so the first match gets no
                ' leading " And ". For example, if only the SchoolTeacher and FETeacher bits
                ' match, SchoolTeacher is appended first and FETeacher last, giving "SchoolTeacher
                ' And FE Teacher". The output order follows these If blocks, not the numeric order
                ' of the flags.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "None"
                End If
                ' Each test is (value And member) <> 0. A member whose value covers several bits
                ' therefore matches when any one of those bits is set.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "SchoolTeacher"
                End If
                ' The appended texts are literal English strings and do not go through
                ' XperiosLanguage, so they stay the same whatever the UI culture. Several differ
                ' in spacing or wording from the enum member names.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Youth Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Principals and senior leaders in further education"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    ' This text keeps the member name unspaced, as the SchoolTeacher text does,
                    ' while most other entries use spaced wording.
                    Dsc &= "IndependantSchoolTeacher"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "FE Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Adult learning practitioners"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Independent Special Post-16 Institution Teacher"
                End If
                ' Adding a new category flag needs its own block here. A bit with no block
                ' contributes no text, although it still makes the field count as non-empty for
                ' visibility.
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Youth Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Independent School Learning Support Worker"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "Work Based Learning Practitioner"
                End If
                If (TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher) <> 0 Then
                    If Dsc <> "" Then Dsc &= " And "
                    Dsc &= "FE Teacher"
                End If
            End If
            ' If no test matches, including for a value of 0 where every And gives 0, Dsc is still
            ' empty and an empty string is returned.
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim Dsc As String = ""
            ' The hook key and the language key differ only by the TeacherID_ prefix, the same as
            ' for the other labels.
            If UserGetLabelDsc("TeacherID_EWCRegistrationCategory", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return Dsc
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

                    ' The category counts as empty only when the whole Integer is 0. Any set bit
                    ' keeps the field visible in Display mode, even a bit that matches no member
                    ' tested above, in which case its Formatted text is empty.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_EWCRegistrationCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' The per-flag Visible properties let the hook hide or show a single category option,
    ''' separately from the field as a whole. With no hook decision they return True, since no value
    ''' or ViewMode test applies. Each key is the field key followed by the enum member name.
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
    ''' The flag's name forms the end of the hook key. A hook entry for the whole field
    ''' ("TeacherID_EWCRegistrationCategory") does not reach this property.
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
    ''' The hook key carries the full member name, so a user rule must match this long string
    ''' exactly to take effect.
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
    ''' Hide from the hook returns False whatever the category value holds, so a set YouthWorker bit
    ''' can still have its option hidden.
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
    ''' The key spelling follows the enum member IndependantSchoolTeacher. A rule written with any
    ''' other spelling would not match and would leave the option visible.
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
    ''' Like every per-flag switch, this one does not read Me.ViewMode, so it behaves the same in
    ''' Display and other modes.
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
    ''' With Notspecified this returns True even in Display mode when the flag is not set. Hiding
    ''' unset options is left to whatever consumes these properties.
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
    ''' <summary>
    ''' This is the last of the per-flag switches. Each one reads only its own hook key, and none of
    ''' them looks at the category value.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")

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
    ''' The training date goes through the same pattern as the DBS dates: a design-mode return, the
    ''' null-conditional read, then Formatted, Label and Visible companions keyed by
    ''' "TeacherID_SafeguardingTraining".
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_SafeguardingTraining", Dsc) = False Then
                If TeacherID_SafeguardingTraining.HasValue = True Then
                    ' The pattern here must stay identical to the other date fields if they are to
                    ' line up in a view. Each Formatted property repeats its own copy of the
                    ' pattern string rather than sharing one.
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_SafeguardingTraining", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get

            ' When the hook returns Notspecified, a date with no value hides the field only in
            ' Display mode.
            Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_SafeguardingTraining.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' The last observation date is read directly from the lookup member. No derived "days since"
    ''' value is computed here.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.LastObservation
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_LastObservation", Dsc) = False Then
                If TeacherID_LastObservation.HasValue = True Then
                    ' The nullable is passed straight to String.Format only after HasValue is
                    ' True. Boxing then yields the underlying Date, so the dd-MMM-yy pattern
                    ' applies to a real date.
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_LastObservation")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Any non-Display mode keeps the row visible, so an empty observation date is
                    ' still shown as a blank row there.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_LastObservation.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is carried on the attribute. The getter returns the stored string as-is, with
    ''' no formatting or masking, and there is no Formatted companion for this field.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed text built from the column name in parentheses, which
                ' passes the non-empty test in the Visible property.
                Return "(NINumber Value)"
            End If
            Return TeacherID_TeacherLK?.NINumber
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_NINumber", Dsc) = False Then
                ' Here the key and the English text are the same word, because the column name has
                ' no break at a capital that the text could split on.
                Dsc = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_NINumber")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' A missing lookup gives Nothing, which Visual Basic's string = treats as
                    ' equal to the empty string. So the field hides in Display mode both when the
                    ' lookup is missing and when the stored number is blank.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_NINumber = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' JobRole is a nullable Guid read straight from the lookup. No name for it is resolved here,
    ''' and there is no Formatted companion, so a view gets only the raw identifier.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As System.Guid?
        Get
            ' Design mode returns a parsed Guid, so the nullable has a value and the Display-mode
            ' Visible rule shows the field.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TeacherID_TeacherLK?.JobRole
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_JobRole", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_JobRole")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Visibility depends only on whether a Guid is present. Any Guid value,
                    ' whatever it is, counts as set.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' On a Form layout, only show field if a value is set
                        If TeacherID_JobRole.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' This is a separate column from LastObservation, read the same way. The two values are
    ''' independent, and nothing here ties one to the other or orders them.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation1")>
    Public ReadOnly Property TeacherID_LastObservation1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return TeacherID_TeacherLK?.LastObservation1
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_LastObservation1", Dsc) = False Then
                If TeacherID_LastObservation1.HasValue = True Then
                    ' The format is the same as for LastObservation, so the two dates render alike
                    ' and can only be told apart by their labels.
                    Dsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
                End If
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastObservation1_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_LastObservation1", Dsc) = False Then
                ' The English text adds " 1" to tell this label apart from the LastObservation
                ' label, while the language key is the bare column name "LastObservation1".
                Dsc = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
            End If
            Return Dsc
        End Get
    End Property

End Class
