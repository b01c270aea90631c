' Presents fields of the teacher record reached through ReportTeacherID_TeacherLK as read-only
' report values: DBS check data, EWC registration expiry and category flags, safeguarding training
' and last observation. Most fields form a group: a raw value, a _Formatted string for dates and
' flags, a _Label caption and a _Visible flag. Getters recompute on every read and cache nothing,
' so no call order matters. Each first asks a user hook keyed by the field's property name
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and applies built-in rules
' only when the hook declines. Option Strict Off lets design-mode getters return date text for
' Date? properties.
Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Decides whether the DBS check field appears. A Hide or Show answer from
    ''' UserCodeCheckVisibility overrides everything else. With Notspecified the answer depends on
    ''' ViewMode: in ShowOnScreen the field appears only when it holds a value, and in any other
    ''' view mode it is shown even when empty.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSCheck_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix, the same string the
            ' field's other hooks use.
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Example: with no DBS check value, HasValue is False, so the on-screen
                        ' view hides the field instead of showing a blank.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSCheck.HasValue
                        Case Else : Return True
                    End Select
                ' Any enum value other than the three handled above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSCheck_Deps"
#End Region

#Region "ReportTeacherID_DBSCheck_ValDep"
#End Region

    ''' <summary>
    ''' The VSEditor attribute carries the table and column (tblTeacher, DBSCheckSubmit) behind this
    ''' value. The property only reads and has no setter.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property ReportTeacherID_DBSCheckSubmit As Date?
        Get
            ' Returns a design-time preview value. Under Option Strict Off the string is converted
            ' implicitly to a Date on return.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            ' The null-conditional yields Nothing when no teacher lookup is loaded. HasValue is
            ' then False, and the Formatted and on-screen Visible getters treat the field as
            ' empty.
            Return ReportTeacherID_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for the submit date. Returns an empty string when neither the hook
    ''' nor the date supplies one.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            ' When the hook returns True, whatever it left in strFormattedValue is returned
            ' unchanged and the built-in date format is skipped.
            If (UserGetFormattedValue("ReportTeacherID_DBSCheckSubmit", strFormattedValue) = False) Then
                If (ReportTeacherID_DBSCheckSubmit.HasValue) Then
                    ' Formats with the UI culture rather than the current culture, so the month
                    ' abbreviation follows the interface language. The pattern gives a two-digit
                    ' day, the culture's short month name and a two-digit year, joined by hyphens.
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DBSCheckSubmit)
                End If
            End If
            ' Still empty here if the hook declined and the date was absent.
            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when it answers True. Otherwise XperiosLanguage looks
    ''' up the bare column key DBSCheckSubmit, passing "DBSCheck Submit" as the default text.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSCheckSubmit_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_DBSCheckSubmit", strFormattedValue) = False) Then
                strFormattedValue = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the DBS check visibility. In ShowOnScreen mode the submit date shows
    ''' only when set, and a Hide or Show from user code always wins.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing from a missing lookup also lands here as HasValue False, so the
                        ' field is hidden on screen.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSCheckSubmit.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSCheckSubmit_Deps"
#End Region

#Region "ReportTeacherID_DBSCheckSubmit_ValDep"
#End Region

    ''' <summary>
    ''' MaxLength:=30 on the attribute records a 30-character limit for the reference alongside its
    ''' table and column.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property ReportTeacherID_DBSCheckRef As String
        Get
            ' In design mode returns placeholder text that names the field.
            If (Bootstrapper.IsDesignMode) Then Return "(DBSCheckRef Value)"
            ' Returns Nothing, not an empty string, when no teacher lookup is present.
            Return ReportTeacherID_TeacherLK?.DBSCheckRef
        End Get
    End Property

    ''' <summary>
    ''' The caption uses the key DBSCheckRef with default "DBSCheck Ref" whenever UserGetLabelDsc
    ''' declines.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSCheckRef_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_DBSCheckRef", strFormattedValue) = False) Then
                strFormattedValue = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In VB a Nothing string compares equal to "", so a missing lookup and an
                        ' empty reference both hide the field on screen.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSCheckRef <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSCheckRef_Deps"
#End Region

#Region "ReportTeacherID_DBSCheckRef_ValDep"
#End Region

    ''' <summary>
    ''' The attribute names tblTeacher and the DBSFormSentToContactDate column. No MaxLength is
    ''' given for this date field.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property ReportTeacherID_DBSFormSentToContactDate As Date?
        Get
            ' Gives the same design-time date text as the other date fields, converted implicitly
            ' to Date.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            ' Nothing when the lookup is absent or the column holds no date.
            Return ReportTeacherID_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' Follows the same order as the submit date: the hook first, then dd-MMM-yy in the UI culture,
    ''' otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_DBSFormSentToContactDate", strFormattedValue) = False) Then
                If (ReportTeacherID_DBSFormSentToContactDate.HasValue) Then
                    ' The value reaches String.Format only after HasValue is checked, so an empty
                    ' date never meets the format pattern.
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_DBSFormSentToContactDate", strFormattedValue) = False) Then
                ' The lookup key is the column name without the ReportTeacherID_ prefix, while the
                ' hook key above keeps the prefix.
                strFormattedValue = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Shown on screen only when the sent date is set, unless user code answers Hide or Show.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSFormSentToContactDate.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSFormSentToContactDate_Deps"
#End Region

#Region "ReportTeacherID_DBSFormSentToContactDate_ValDep"
#End Region

    ''' <summary>
    ''' Returned-from-contact date, read through the same teacher lookup as the sent date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property ReportTeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            ' Design-time date text, converted implicitly because Option Strict is off.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            Return ReportTeacherID_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    ''' <summary>
    ''' Empty string unless the hook supplies text or the returned date is set.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_DBSFormReturnedFromContactDate", strFormattedValue) = False) Then
                If (ReportTeacherID_DBSFormReturnedFromContactDate.HasValue) Then
                    ' Uses the same UI-culture dd-MMM-yy pattern as the other date fields, so all
                    ' dates on the report match.
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_DBSFormReturnedFromContactDate", strFormattedValue) = False) Then
                ' The default "DBSForm Returned From Contact Date" applies only when no language
                ' string is found for the key and the hook declined.
                strFormattedValue = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A record where the form was sent but not yet returned shows the sent
                        ' date and hides this one on screen.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSFormReturnedFromContactDate.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSFormReturnedFromContactDate_Deps"
#End Region

#Region "ReportTeacherID_DBSFormReturnedFromContactDate_ValDep"
#End Region

    ''' <summary>
    ''' MaxLength:=255 records the notes column limit. The value is free text read from the lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property ReportTeacherID_DBSCheckNotes As String
        Get
            ' Design mode returns placeholder text instead of real notes.
            If (Bootstrapper.IsDesignMode) Then Return "(DBSCheckNotes Value)"
            ' Nothing when no teacher lookup is loaded.
            Return ReportTeacherID_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSCheckNotes_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_DBSCheckNotes", strFormattedValue) = False) Then
                ' Default caption "DBSCheck Notes" under the column key DBSCheckNotes.
                strFormattedValue = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Nothing and "" compare equal in VB, so absent notes and empty notes both
                        ' hide the field on screen.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_DBSCheckNotes <> ""
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_DBSCheckNotes_Deps"
#End Region

#Region "ReportTeacherID_DBSCheckNotes_ValDep"
#End Region

    ''' <summary>
    ''' EWC registration expiry date from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationExpires As Date?
        Get
            ' Design-time date text, converted implicitly to Date.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            Return ReportTeacherID_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-format order as the DBS dates. An expiry with no value gives an empty string.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_EWCRegistrationExpires", strFormattedValue) = False) Then
                If (ReportTeacherID_EWCRegistrationExpires.HasValue) Then
                    ' Formatted with the UI culture's month abbreviation, two-digit day and
                    ' two-digit year.
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_EWCRegistrationExpires)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_EWCRegistrationExpires", strFormattedValue) = False) Then
                ' Default caption "EWCRegistration Expires" when the language lookup and hook
                ' supply nothing.
                strFormattedValue = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' On screen an unset expiry is hidden instead of shown blank.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_EWCRegistrationExpires.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_EWCRegistrationExpires_Deps"
#End Region

#Region "ReportTeacherID_EWCRegistrationExpires_ValDep"
#End Region

    ''' <summary>
    ''' An Integer holding a combination of TeacherModel.EWCRegistrationCategoryEnum bit flags read
    ''' from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory As Integer
        Get
            ' Design mode reports 0, so no category text is built from flags.
            If (Bootstrapper.IsDesignMode) Then Return 0
            ' If(…, 0) turns a missing lookup into 0, so this property never yields Nothing and 0
            ' means no bits are set.
            Return If(ReportTeacherID_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

    ''' <summary>
    ''' Builds text by testing each flag with a bitwise And and appending its hard-coded English
    ''' name. Names are joined by " And " in the fixed order of the checks below, not the flags'
    ''' numeric order. Example: a value with the SchoolTeacher and FETeacher bits set gives
    ''' "SchoolTeacher And FE Teacher". A value with no matching bits gives an empty string.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_EWCRegistrationCategory", strFormattedValue) = False) Then
                ' A flag counts as present only when And leaves a nonzero result. Each block below
                ' repeats this test for one flag.
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None)<>0 Then
                    ' The separator is added only after a first name, so a single matching flag
                    ' yields its name alone.
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="None"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="SchoolTeacher"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    ' These display names are fixed strings and are not passed through
                    ' XperiosLanguage the way the captions are.
                    strFormattedValue+="Independent Special Post-16 Institution Learning Support Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Youth Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    ' The appended text can differ from the enum member name, as it does here.
                    strFormattedValue+="Principals and senior leaders in further education"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="IndependantSchoolTeacher"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="FE Learning Support Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    ' Each block reads the property again. Every read goes back through the lookup
                    ' and returns the same integer while the lookup is unchanged.
                    strFormattedValue+="School Learning Support Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Adult learning practitioners"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Independent Special Post-16 Institution Teacher"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Youth Support Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Independent School Learning Support Worker"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    strFormattedValue+="Work Based Learning Practitioner"
                End If
                If (ReportTeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher)<>0 Then
                    If strFormattedValue<>"" Then strFormattedValue+=" And "
                    ' This is the last name appended. A new flag needs its own block placed where
                    ' its name should fall in the joined text.
                    strFormattedValue+="FE Teacher"
                End If
            End If
            ' Returns hook text, joined flag names, or an empty string.
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_EWCRegistrationCategory", strFormattedValue) = False) Then
                ' Default caption "EWCRegistration Category" under the key
                ' EWCRegistrationCategory.
                strFormattedValue = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            End If
            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Whole-field visibility for the category. It follows the same Hide/Show/Notspecified rule as
    ''' the date fields but tests the integer against None.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' On screen the field is hidden only when the stored integer equals the
                        ' None member. Any other value, including combinations of flags, shows it.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_EWCRegistrationCategory <> TeacherModel.EWCRegistrationCategoryEnum.None
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-flag visibility consults only the user hook. With Notspecified it returns True whatever
    ''' the ViewMode or the stored value, unlike the whole-field getter. The key is the field name
    ''' followed by the flag's enum member name.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Returns True even when the None flag is not set in the stored value.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key for the SchoolTeacher flag. The same rule applies: only an explicit Hide from
    ''' user code, or an unrecognised enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_SchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key carries the full enum member name, so it must match
    ''' TeacherModel.EWCRegistrationCategoryEnum exactly.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The YouthWorker flag uses the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_YouthWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is built from the enum member PrincipalsAndSeniorLeadersInFE, not from the longer
    ''' display text used in the formatted value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key uses the enum member spelling IndependantSchoolTeacher, so an override must use that
    ''' same spelling.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The FELearningSupportWorker flag's visibility ignores ViewMode.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_FELearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The SchoolLearningSupportWorker flag's visibility also ignores ViewMode.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix AdultLearningPractitioners matches the enum member tested in the formatted
    ''' value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag's visibility does not depend on whether its bit is set in the stored integer.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The YouthSupportWorker flag uses the same hook-only rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_YouthSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a Hide from UserCodeCheckVisibility, or an unrecognised answer, returns False.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The WorkBasedLearningPractitioner flag's visibility ignores the stored value and ViewMode
    ''' alike.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The FETeacher flag is the last per-flag getter. It matches the last block of the formatted
    ''' value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_EWCRegistrationCategory_FETeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_EWCRegistrationCategory_Deps"
#End Region

#Region "ReportTeacherID_EWCRegistrationCategory_ValDep"
#End Region

    ''' <summary>
    ''' Safeguarding training date from the teacher lookup. The attribute names the tblTeacher
    ''' column.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property ReportTeacherID_SafeguardingTraining As Date?
        Get
            ' Design-time date text, converted implicitly to Date under Option Strict Off.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            ' Nothing when no lookup is loaded, which the Formatted and Visible getters treat as
            ' empty.
            Return ReportTeacherID_TeacherLK?.SafeguardingTraining
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then the shared dd-MMM-yy UI-culture format, otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_SafeguardingTraining", strFormattedValue) = False) Then
                If (ReportTeacherID_SafeguardingTraining.HasValue) Then
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_SafeguardingTraining)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_SafeguardingTraining_Label As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetLabelDsc("ReportTeacherID_SafeguardingTraining", strFormattedValue) = False) Then
                ' Default caption "Safeguarding Training" for the key SafeguardingTraining.
                strFormattedValue = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_SafeguardingTraining_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_SafeguardingTraining")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' On screen the safeguarding date shows only when recorded.
                        Case TortenixCoreEnums.ModifyEnum.ShowOnScreen : Return ReportTeacherID_SafeguardingTraining.HasValue
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "ReportTeacherID_SafeguardingTraining_Deps"
#End Region

#Region "ReportTeacherID_SafeguardingTraining_ValDep"
#End Region

    ''' <summary>
    ''' Last observation date, read like the other dates through the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property ReportTeacherID_LastObservation As Date?
        Get
            ' Same design-time date text as the other date properties.
            If (Bootstrapper.IsDesignMode) Then Return "01-Jan-2000"
            ' Nothing when the lookup is absent or the date is unset.
            Return ReportTeacherID_TeacherLK?.LastObservation
        End Get
    End Property

    ''' <summary>
    ''' Formats the last observation date. The hook gets the first chance, then the shared pattern
    ''' applies, otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LastObservation_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If (UserGetFormattedValue("ReportTeacherID_LastObservation", strFormattedValue) = False) Then
                If (ReportTeacherID_LastObservation.HasValue) Then
                    ' The UI culture decides the month abbreviation, so the same date reads
                    ' differently under different interface languages.
                    strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_LastObservation)
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

#Region "ReportTeacherID_LastObservation_Callback"
#End Region

End Class
