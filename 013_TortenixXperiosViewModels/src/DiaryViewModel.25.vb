' Exposes read-only teacher fields for a diary document, reading each value from the
' TeacherID_TeacherLK lookup object. Each field has companion getters: the raw getter returns the
' value, or a fixed placeholder in design mode. The _Formatted getter turns it into display text,
' the _Label getter supplies a caption, and the _Visible getter decides whether it appears. The
' formatted, label and visibility getters first ask a hook keyed by the property's own name:
' UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility. They fall back to built-in
' behaviour only when that hook gives no answer. The EWC registration category is a bit-flag
' integer, so it also gets one visibility getter per option and a formatter that joins the names
' of all set flags. Nothing here is cached or written; every getter recomputes from
' TeacherID_TeacherLK and ViewMode each time it is read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

#Region "Teacher Load Function"


#Region "ReadOnly Properties"

    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get

            ' The hook is keyed by NameOf the property, so the key stays in step if the property
            ' is renamed. Hide and Show decide the result outright, so a hook can force an empty
            ' field on or a populated field off.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSCheck)))
                ' Hide always wins, whatever the value or view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                ' Show always wins, even when the value is empty in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no override, the default rule depends on the view mode. Only View mode
                ' looks at the value; any other mode falls out of the inner Select and shows the
                ' field whether or not it holds a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        ' For example, with no DBS check value and ViewMode = View this returns
                        ' False. The same empty value in any other mode reaches Return True below.
                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_DBSCheck.HasValue = False Then
                                ' A Nothing value hides the field only in View mode.
                                Return False
                            End If
                    End Select
                    ' Reached for every non-View mode, and for View mode when a value is present.
                    Return True
            End Select

            ' Reached only when the hook returns something other than Hide, Show or Notspecified,
            ' so any unhandled result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute tags the property with the table name "tblTeacher" and the field name
    ''' "DBSCheckSubmit" for any code that reads the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            ' In design mode a fixed sample date is returned before the lookup is touched, so no
            ' teacher record is needed. CDate parses the literal using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' When there is no teacher lookup the getter returns Nothing rather than failing. The
            ' _Formatted and _Visible getters both treat that Nothing as an empty value.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            ' The value is read from the lookup on every access, so it follows whichever teacher
            ' TeacherID_TeacherLK returns at that moment.
            Return Me.TeacherID_TeacherLK.DBSCheckSubmit
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            ' Starts as "" so that a null date with no override formats as an empty string rather
            ' than Nothing.
            Dim strReturn As String = ""
            ' A True result means an override applied. strReturn is then returned exactly as it
            ' stands after the call, so any override text has to come back through that argument.
            If UserGetFormattedValue(NameOf(TeacherID_DBSCheckSubmit), strReturn) = False Then
                ' HasValue skips null dates. Otherwise the date is rendered day, abbreviated
                ' month, two-digit year: 5 March 2021 gives "05-Mar-21" under an English UI
                ' culture. The month abbreviation follows CurrentUICulture, so other cultures show
                ' other month text.
                If TeacherID_DBSCheckSubmit.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If
            ' Returns the override text, the formatted date, or "" when there is neither.
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            ' Starts empty so that whatever UserGetLabelDsc leaves in it is returned when the hook
            ' reports success.
            Dim strReturn As String = ""
            ' Without an override, the caption comes from XperiosLanguage using the key
            ' "DBSCheckSubmit", with "DBSCheck Submit" passed as the default text.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckSubmit), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get

            ' Same two-layer rule as TeacherID_DBSCheck_Visible: the hook's Hide or Show decides
            ' first, and Notspecified defers to the view-mode check.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckSubmit)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode inspects the date; other modes keep the field visible.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_DBSCheckSubmit.HasValue = False Then
                                ' No submission date in View mode hides the field, including when
                                ' the teacher lookup is missing.
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any hook result outside the three handled cases hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' This string field carries maxlength 30 in its VSEditor attribute, along with the table and
    ''' field names.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", maxlength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            ' The design-mode placeholder is the field name in brackets, so it is easy to spot on
            ' a layout.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' A missing lookup gives Nothing, not "", for this string field.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.DBSCheckRef
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Formatted As String
        Get
            Dim strReturn As String = ""
            ' With no override the raw reference string is used unchanged.
            If UserGetFormattedValue(NameOf(TeacherID_DBSCheckRef), strReturn) = False Then
                ' This can be Nothing when the lookup is missing, so callers of _Formatted may
                ' receive Nothing rather than "", unlike the date formatters.
                strReturn = Me.TeacherID_DBSCheckRef
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "DBSCheckRef", with "DBSCheck
            ' Ref" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckRef), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_DBSCheckRef"; a Hide or Show result ends the decision
            ' here.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckRef)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ' VB's = operator treats Nothing and "" as equal for strings. So in
                            ' View mode this hides both an empty reference and a missing teacher
                            ' lookup.
                            If Me.TeacherID_DBSCheckRef = "" Then
                                Return False
                            End If
                    End Select
                    ' Non-View modes always show the reference field.
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A date field read from the teacher lookup, tagged with the "tblTeacher" table name and its
    ''' own field name.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            ' The design-mode placeholder is the same sample date used by every date field in this
            ' class.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing teacher lookup gives Nothing, which the formatter turns into "" and View
            ' mode hides.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.DBSFormSentToContactDate
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim strReturn As String = ""
            ' An override, if present, replaces the date format entirely.
            If UserGetFormattedValue(NameOf(TeacherID_DBSFormSentToContactDate), strReturn) = False Then
                ' Same dd-MMM-yy rendering as the other date fields, e.g. 12 November 2019 gives
                ' "12-Nov-19" in an English UI culture. A null date leaves "".
                If TeacherID_DBSFormSentToContactDate.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "DBSFormSentToContactDate", with
            ' "DBSForm Sent To Contact Date" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_DBSFormSentToContactDate), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_DBSFormSentToContactDate"; only Notspecified reaches
            ' the view-mode rule.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSFormSentToContactDate)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_DBSFormSentToContactDate.HasValue = False Then
                                ' A missing sent date hides the field only when ViewMode is View.
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The returned-date counterpart of the sent date, read the same way from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            ' Design mode returns the shared sample date before any lookup access.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing here propagates as an empty date to the formatter and visibility getters.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.DBSFormReturnedFromContactDate
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(TeacherID_DBSFormReturnedFromContactDate), strReturn) = False Then
                ' Null returned dates leave ""; other dates use dd-MMM-yy in the current UI
                ' culture.
                If TeacherID_DBSFormReturnedFromContactDate.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "DBSFormReturnedFromContactDate",
            ' with "DBSForm Returned From Contact Date" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_DBSFormReturnedFromContactDate), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_DBSFormReturnedFromContactDate"; Hide and Show bypass
            ' the empty-value check below.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSFormReturnedFromContactDate)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_DBSFormReturnedFromContactDate.HasValue = False Then
                                ' No returned date in View mode hides the field.
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A free-text notes field whose VSEditor attribute sets maxlength 255.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", maxlength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            ' The design-mode placeholder is bracketed text naming the field.
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' A missing lookup yields Nothing, which the visibility check below treats as empty.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.DBSCheckNotes
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Formatted As String
        Get
            Dim strReturn As String = ""
            ' An override from UserGetFormattedValue takes priority over the raw notes.
            If UserGetFormattedValue(NameOf(TeacherID_DBSCheckNotes), strReturn) = False Then
                ' The notes are passed through as-is, with no trimming or truncation, and may be
                ' Nothing.
                strReturn = Me.TeacherID_DBSCheckNotes
            End If
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "DBSCheckNotes", with "DBSCheck
            ' Notes" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_DBSCheckNotes), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_DBSCheckNotes".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_DBSCheckNotes)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ' As with DBSCheckRef, VB string equality counts Nothing as "", so
                            ' missing and blank notes are both hidden in View mode.
                            If Me.TeacherID_DBSCheckNotes = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A nullable expiry date read from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
        Get
            ' Design mode returns the shared sample date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing lookup means no expiry date: the formatter gives "" and View mode hides
            ' the field.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.EWCRegistrationExpires
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(TeacherID_EWCRegistrationExpires), strReturn) = False Then
                ' Null expiry dates give ""; others use dd-MMM-yy, e.g. 31 August 2024 gives
                ' "31-Aug-24" in an English UI culture.
                If TeacherID_EWCRegistrationExpires.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "EWCRegistrationExpires", with
            ' "EWCRegistration Expires" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_EWCRegistrationExpires), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_EWCRegistrationExpires".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationExpires)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_EWCRegistrationExpires.HasValue = False Then
                                ' A missing expiry date hides the field in View mode only.
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The category is a plain Integer holding bit flags from
    ''' TeacherModel.EWCRegistrationCategoryEnum. Because it cannot be Nothing, 0 stands for "no
    ''' flags set".
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0, so with no override the formatted text is "" there, since no
            ' flag test can pass.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing teacher lookup also gives 0, which looks the same as a teacher with no
            ' categories set.
            If Me.TeacherID_TeacherLK Is Nothing Then Return 0
            Return Me.TeacherID_TeacherLK.EWCRegistrationCategory
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted As String
        Get
            Dim strReturn As String = ""
            ' Each block below tests one flag with a bitwise And. VB treats any non-zero result as
            ' True, so several flags can match at once, while a flag whose enum value is zero can
            ' never pass its test.
            If UserGetFormattedValue(NameOf(TeacherID_EWCRegistrationCategory), strReturn) = False Then
                'Find if None option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.None Then
                    ' The separator is added only when text already exists, so a single flag gives
                    ' just its name and several are joined by " And ".
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "None"
                End If

                'Find if SchoolTeacher option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' For example, with SchoolTeacher and FETeacher both set the result is
                    ' "SchoolTeacher And FE Teacher". The order comes from the order of these
                    ' blocks, not from the numeric flag values.
                    strReturn &= "SchoolTeacher"
                End If

                'Find if IndependentSpecialPost16InstitutionLearningSupportWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' The display texts are fixed English strings written here; unlike the labels,
                    ' they are not passed through XperiosLanguage.
                    strReturn &= "Independent Special Post-16 Institution Learning Support Worker"
                End If

                'Find if YouthWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "Youth Worker"
                End If

                'Find if PrincipalsAndSeniorLeadersInFE option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' Some texts expand the flag name, as here; others, such as SchoolTeacher,
                    ' reuse the flag name unchanged.
                    strReturn &= "Principals and senior leaders in further education"
                End If

                'Find if IndependantSchoolTeacher option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' Each block appends to the same strReturn, so reordering these blocks changes
                    ' the output order.
                    strReturn &= "IndependantSchoolTeacher"
                End If

                'Find if FELearningSupportWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "FE Learning Support Worker"
                End If

                'Find if SchoolLearningSupportWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' Each test reads TeacherID_EWCRegistrationCategory again, and so reads the
                    ' lookup again, rather than using a local copy.
                    strReturn &= "School Learning Support Worker"
                End If

                'Find if AdultLearningPractitioners option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "Adult learning practitioners"
                End If

                'Find if IndependentSpecialPost16InstitutionTeacher option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "Independent Special Post-16 Institution Teacher"
                End If

                'Find if YouthSupportWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' Adding a new enum flag needs its own block here; an unmatched bit adds no
                    ' text.
                    strReturn &= "Youth Support Worker"
                End If

                'Find if IndependentSchoolLearningSupportWorker option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "Independent School Learning Support Worker"
                End If

                'Find if WorkBasedLearningPractitioner option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner Then
                    If strReturn <> "" Then strReturn &= " And "
                    strReturn &= "Work Based Learning Practitioner"
                End If

                'Find if FETeacher option exists
                If Me.TeacherID_EWCRegistrationCategory And TeacherModel.EWCRegistrationCategoryEnum.FETeacher Then
                    If strReturn <> "" Then strReturn &= " And "
                    ' FETeacher is tested last, so when it is set its name always ends the string.
                    strReturn &= "FE Teacher"
                End If

            End If
            ' With no override and no matching flags this returns "".
            Return strReturn
        End Get
    End Property


    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "EWCRegistrationCategory", with
            ' "EWCRegistration Category" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_EWCRegistrationCategory), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible As Boolean
        Get

            ' Field-level visibility for the whole category, separate from the per-option getters
            ' that follow.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ' In View mode a value of 0, meaning no flags or no teacher lookup,
                            ' hides the field. Any non-zero value shows it, even if no block in
                            ' the formatter matches.
                            If Me.TeacherID_EWCRegistrationCategory = 0 Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'NoneOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible As Boolean
        Get
            ' The per-option hook key is the property name plus "_None", i.e.
            ' "TeacherID_EWCRegistrationCategory_None". Each option can therefore be overridden on
            ' its own.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_None"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rule, Notspecified shows the option whatever the view
                    ' mode and whether or not the flag is set.
                    Return True
            End Select
            ' Any unhandled hook result hides the option.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'SchoolTeacherOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_SchoolTeacher"; with no override
            ' the option is shown.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_SchoolTeacher"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'IndependentSpecialPost16InstitutionLearningSupportWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible As Boolean
        Get
            ' The hook key suffix must match the spelling of this property's middle segment for an
            ' override to apply.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_IndependentSpecialPost16InstitutionLearningSupportWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'YouthWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_YouthWorker"; Hide is the only
            ' way to suppress this option.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_YouthWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'PrincipalsAndSeniorLeadersInFEOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible As Boolean
        Get
            ' Per-option rule again: only an explicit Hide, or an unhandled hook result, removes
            ' the option.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_PrincipalsAndSeniorLeadersInFE"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'IndependantSchoolTeacherOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible As Boolean
        Get
            ' The key suffix reuses the property's own spelling "IndependantSchoolTeacher", so an
            ' override must use that exact spelling.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_IndependantSchoolTeacher"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'FELearningSupportWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_FELearningSupportWorker".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_FELearningSupportWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'SchoolLearningSupportWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_SchoolLearningSupportWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'AdultLearningPractitionersOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_AdultLearningPractitioners".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_AdultLearningPractitioners"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'IndependentSpecialPost16InstitutionTeacherOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible As Boolean
        Get
            ' The hook key is
            ' "TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_IndependentSpecialPost16InstitutionTeacher"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'YouthSupportWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_YouthSupportWorker".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_YouthSupportWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'IndependentSchoolLearningSupportWorkerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible As Boolean
        Get
            ' The hook key is
            ' "TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_IndependentSchoolLearningSupportWorker"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'WorkBasedLearningPractitionerOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_WorkBasedLearningPractitioner"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Used to idenfity if the 'FETeacherOption' should be shown on your document.z
    ''' </summary>
    Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible As Boolean
        Get
            ' The hook key is "TeacherID_EWCRegistrationCategory_FETeacher". As with every option
            ' getter, ViewMode and the flag value are not consulted.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_EWCRegistrationCategory) & "_FETeacher"))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Any unhandled hook result hides the option.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A nullable safeguarding-training date read from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "SafeguardingTraining")>
    Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
        Get
            ' Design mode returns the shared sample date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing lookup gives Nothing, shown as "" and hidden in View mode.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.SafeguardingTraining
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(TeacherID_SafeguardingTraining), strReturn) = False Then
                ' Null dates give ""; others use dd-MMM-yy in the current UI culture.
                If TeacherID_SafeguardingTraining.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "SafeguardingTraining", with
            ' "Safeguarding Training" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_SafeguardingTraining), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_SafeguardingTraining_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_SafeguardingTraining".
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_SafeguardingTraining)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_SafeguardingTraining.HasValue = False Then
                                ' No training date hides the field in View mode only.
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A nullable last-observation date read from the teacher lookup.
    ''' </summary>
    <VSEditor("tblTeacher", "LastObservation")>
    Public ReadOnly Property TeacherID_LastObservation As Date?
        Get
            ' Design mode returns the shared sample date before any lookup access.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing lookup gives Nothing, which the formatter and visibility getters treat as
            ' empty.
            If Me.TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return Me.TeacherID_TeacherLK.LastObservation
        End Get
    End Property


    ''' <summary>
    ''' Formatted Value of the name
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(TeacherID_LastObservation), strReturn) = False Then
                ' Null dates give ""; others use dd-MMM-yy, e.g. 7 February 2023 gives "07-Feb-23"
                ' in an English UI culture.
                If TeacherID_LastObservation.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
            End If
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Gets the appropriate label to use for the proprety.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Label As String
        Get
            Dim strReturn As String = ""
            ' Without an override the caption is looked up under "LastObservation", with "Last
            ' Observation" as the default.
            If UserGetLabelDsc(NameOf(TeacherID_LastObservation), strReturn) = False Then strReturn = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
            Return strReturn
        End Get
    End Property
    ''' <summary>
    ''' Used to idenfity if the property should be shown on your local document.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastObservation_Visible As Boolean
        Get

            ' The hook is keyed "TeacherID_LastObservation"; Hide or Show ends the decision here.
            Select Case (UserCodeCheckVisibility(NameOf(TeacherID_LastObservation)))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.DisplayVisibleEnum.View
                            ''Show if populated
                            If Me.TeacherID_LastObservation.HasValue = False Then
                                ' No observation date hides the field when ViewMode is View.
                                Return False
                            End If
                    End Select
                    ' Other view modes, or a present date, show the field.
                    Return True
            End Select

            ' Any unhandled hook result hides the field.
            Return False
        End Get
    End Property

#End Region

#End Region


End Class
