' Presents read-only copies of a linked tuition applicant's fields on a booking line. Each value
' getter reads TransferedFrom_TuitionApplicantLK into a local and returns the applicant's member,
' or the declared type's default when no applicant is linked. In design mode every value getter
' skips the lookup and returns a fixed placeholder. Label and Formatted getters ask a user hook
' first and then fall back to XperiosLanguage or a culture-based format. Visible getters consult
' UserCodeCheckVisibility, then ViewMode, and call the value getter only in read mode, recomputing
' from it on every read.
Imports Tortenix.Xperios.Core

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' Each field below has a value read through TransferedFrom_TuitionApplicantLK, a _Label and a
    ''' _Visible property, and for amounts and dates a _Formatted one. In the label, a user label
    ''' looked up under the prefixed name wins. Otherwise the language string for the bare key is
    ''' used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Notes_Label As String
        Get
            ' tmpValue is returned unchanged when UserGetLabelDsc reports True, so that call
            ' supplies the label. Starting from "" keeps it defined until the fallback runs.
            Dim tmpValue As String = ""
            ' The key handed to UserGetLabelDsc carries the TransferedFrom_ prefix, while the
            ' language lookup uses the bare column name. A user label can therefore target this
            ' booking-line field alone without altering the translation stored under the bare key.
            If Not Me.UserGetLabelDsc("TransferedFrom_Notes", tmpValue) Then
                ' The second argument is the text used when no translation exists for the key.
                ' Here the key and the default are the same word, so an untranslated caption is
                ' simply "Notes".
                tmpValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Order of precedence: an explicit user Hide or Show wins over the data, so Show displays a
    ''' field even when it is empty. Only Notspecified lets the view mode decide. Read mode hides
    ''' empty values; every other mode shows the field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
        Get
            ' The visibility code is read once and decides first. Under Hide or Show the getter
            ' returns without touching ViewMode or the Notes value, so the applicant lookup is not
            ' read on those paths.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' ViewMode is consulted only on the Notspecified path, so switching modes
                    ' cannot override an explicit Hide or Show from user code.
                    Select Case ViewMode
                        ' Read is the only mode with a content test. The comparison inside it is
                        ' the only place this getter calls the Notes value property, and through
                        ' it the applicant lookup.
                        Case ViewModeEnum.Read
                            ' In VB a string that is Nothing compares equal to "". A missing
                            ' applicant (Nothing) and a blank note are therefore both hidden in
                            ' read mode.
                            If TransferedFrom_Notes = "" Then Return False Else Return True
                        ' Every mode other than Read reports the field visible whether or not the
                        ' note has any text.
                        Case Else
                            Return True
                    End Select

            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified. Any such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries a table name and a column name as plain strings. The getter
    ''' does not use them and reads the HireRequired member of the applicant lookup whatever the
    ''' attribute says.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TransferedFrom_HireRequired As Boolean
        Get
            ' Design mode returns a fixed placeholder without reading
            ' TransferedFrom_TuitionApplicantLK, so no lookup is resolved in the designer.
            If Bootstrapper.IsDesignMode Then
                ' False serves as both the design placeholder and the no-applicant result. Neither
                ' case can be told apart from an applicant whose flag really is False.
                Return False
            Else
                ' The lookup is read once into a local, so the null check and the member read use
                ' the same instance. With no linked applicant the getter returns Nothing.
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                ' A Nothing lookup is caught here rather than dereferenced, so a booking line with
                ' no linked applicant reads as False instead of raising a null reference error.
                If tmpLK Is Nothing Then
                    Return False
                Else
                    Return tmpLK.HireRequired
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_HireRequired_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_HireRequired", tmpValue) Then
                ' The default text splits the column name into words. With no translation and no
                ' user label, the caption reads "Hire Required" rather than "HireRequired".
                tmpValue = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return tmpValue
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True. Under Notspecified this field is always visible, and
    ''' only an explicit Hide removes it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireRequired_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Read mode returns True without calling the value getter, so this Visible
                    ' property does not touch the applicant lookup on any of its paths.
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' A Boolean has no empty state, so Hire Required shows in read mode
                            ' whether True or False. False is also what a missing applicant
                            ' yields.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as Guid? so that an absent hire can be reported as no value, which the read-mode
    ''' check turns into a hidden field. TransferedFrom_Activity further down is a plain Guid and
    ''' has no such state.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TransferedFrom_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Guid.Empty still counts as HasValue, so in design mode the read-mode check below
                ' keeps this field visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    ' Nothing here becomes a Guid? with no value. A missing applicant therefore
                    ' makes HasValue False and hides Hire ID in read mode.
                    Return Nothing
                Else
                    Return tmpLK.HireID
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_HireID_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_HireID", tmpValue) Then
                ' The default text is "Hire ID". A translation found under the bare key HireID
                ' replaces it, and a user label under TransferedFrom_HireID replaces both.
                tmpValue = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_HireID_Visible() As Boolean
        Get
            ' The decision order matches Notes: the user visibility code first, then ViewMode,
            ' then the HasValue test in read mode only.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Hidden in read mode only when the Guid? has no value. A linked
                            ' applicant holding Guid.Empty would still be shown.
                            If Not TransferedFrom_HireID.HasValue Then Return False Else Return True
                        ' Outside read mode Hire ID is shown even when it has no value, whereas in
                        ' read mode HasValue decides.
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=500 is attribute metadata only. This read-only getter neither checks nor trims
    ''' the length of the text it passes through from the applicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty text, so in the designer the read-mode check treats
                ' Current Level as filled and keeps it visible.
                Return "(CurrentLevel Value)"
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    ' Nothing and "" are both treated as empty by the read-mode check below.
                    Return Nothing
                Else
                    Return tmpLK.CurrentLevel
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_CurrentLevel_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_CurrentLevel", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_CurrentLevel_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Worked cases for the string test: Nothing or "" hides Current Level
                            ' in read mode. A single space " " is not equal to "", so it keeps the
                            ' field visible.
                            If TransferedFrom_CurrentLevel = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declared as a plain Guid rather than Guid?. Unlike the other identifier fields here,
    ''' Activity cannot express that no value is set, and its Visible property has no content test.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TransferedFrom_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    ' TransferedFrom_Activity is a non-nullable Guid, so Return Nothing yields
                    ' Guid.Empty. A missing applicant and an activity of Guid.Empty cannot be told
                    ' apart from this value.
                    Return Nothing
                Else
                    Return tmpLK.Activity
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Activity_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Activity", tmpValue) Then
                ' The bare key Activity and the default text "Activity" are the same word, so an
                ' untranslated caption matches the column name.
                tmpValue = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Activity_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' A plain Guid has no HasValue, so Activity is not hidden in read mode
                            ' even when it is Guid.Empty.
                            Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TransferedFrom_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.TeacherID
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherID_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_TeacherID", tmpValue) Then
                ' The default caption is "Teacher ID". As with Hire ID, the prefixed user label
                ' and then the bare-key translation both take precedence over it.
                tmpValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' A Guid? with no value hides the teacher in read mode. This covers
                            ' both a missing applicant and an applicant with no teacher.
                            If Not TransferedFrom_TeacherID.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TransferedFrom_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Subject
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subject_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Subject", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Subject uses the HasValue rule. A result without a value hides it in
                            ' read mode, whether it comes from a missing applicant or from the
                            ' applicant itself. Any value at all shows it.
                            If Not TransferedFrom_Subject.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Activity Rate is nullable although Activity is not. With no linked applicant, Activity Rate
    ''' is hidden in read mode while Activity stays visible.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.ActivityRate
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ActivityRate", tmpValue) Then
                ' The default text inserts a space, giving "Activity Rate" when no translation or
                ' user label is found.
                tmpValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' In read mode Activity Rate is hidden exactly when its Guid? has no
                            ' value. Only this path calls the value getter, which reads the
                            ' applicant lookup once.
                            If Not TransferedFrom_ActivityRate.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Bursary 1 identifier and Bursary1Amt are separate getters, each resolving
    ''' TransferedFrom_TuitionApplicantLK on its own, so their values come from two separate reads
    ''' of the lookup.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Bursary1
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Bursary1", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Only the Guid? value decides here, and whether Bursary1Amt is zero
                            ' plays no part. The identifier can show while its amount is hidden,
                            ' or the reverse.
                            If Not TransferedFrom_Bursary1.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amounts are Decimal rather than Decimal?, so read-mode visibility depends on the number
    ''' being zero, not on HasValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TransferedFrom_Bursary1Amt As Decimal
        Get
            ' The design placeholder is non-zero, so the read-mode check keeps the amount visible
            ' in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    ' For a Decimal, Nothing converts to 0. A missing applicant reports an amount
                    ' of 0 and is hidden in read mode just like a real zero.
                    Return Nothing
                Else
                    Return tmpLK.Bursary1Amt
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting calls the TransferedFrom_Bursary1Amt getter, so the design-mode and
    ''' missing-applicant rules carry through to the text without a check of their own here.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted As String
        Get
            Dim tmpValue As String = ""
            ' A user-supplied formatted value takes precedence. The currency format applies only
            ' when UserGetFormattedValue reports False.
            If Not Me.UserGetFormattedValue("TransferedFrom_Bursary1Amt", tmpValue) Then
                ' "{0:c}" uses the thread's CurrentCulture, not the CurrentUICulture the dates
                ' use. Under en-GB, 12.5 becomes "£12.50". It always produces text, so 0 shows as
                ' "£0.00" wherever the field is visible.
                tmpValue = String.Format("{0:c}", TransferedFrom_Bursary1Amt)
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Bursary1Amt", tmpValue) Then
                ' The default text "Bursary 1 Amt" only adds spaces to the column name. A
                ' translation under Bursary1Amt or a user label under TransferedFrom_Bursary1Amt
                ' replaces it.
                tmpValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible() As Boolean
        Get
            ' Visibility and the formatted text are decided separately. Under Show a zero amount
            ' is visible and its currency text still reads as zero, while under Notspecified in
            ' read mode the same amount is hidden.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Only exactly 0 counts as empty here. A negative amount still shows
                            ' in read mode.
                            If TransferedFrom_Bursary1Amt = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Bursary2
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Bursary2", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Bursary 2 follows the same HasValue rule as Bursary 1, independent
                            ' of whether Bursary2Amt is zero.
                            If Not TransferedFrom_Bursary2.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TransferedFrom_Bursary2Amt As Decimal
        Get
            ' Bursary 2 behaves like Bursary 1: 1 in design mode, and 0 when no applicant is
            ' linked.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Bursary2Amt
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting matches Bursary 1. With an en-GB current culture and no user value, an amount of
    ''' 40 gives "£40.00".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_Bursary2Amt", tmpValue) Then
                tmpValue = String.Format("{0:c}", TransferedFrom_Bursary2Amt)
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Bursary2Amt", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' As with Bursary 1, a zero amount is hidden in read mode and a
                            ' negative one is shown.
                            If TransferedFrom_Bursary2Amt = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Remission
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Remission", tmpValue) Then
                ' The caption key is Remission, with the same word as the default text, and the
                ' user label is looked up under TransferedFrom_Remission first.
                tmpValue = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Remission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Remission is hidden in read mode only when its Guid? has no value,
                            ' the same rule as Subject and both bursaries.
                            If Not TransferedFrom_Remission.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TransferedFrom_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Subsidy
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Subsidy", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subsidy_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Subsidy uses the HasValue rule too. The design placeholder is a
                            ' parsed Guid and so has a value, which keeps Subsidy visible in read
                            ' mode in the designer.
                            If Not TransferedFrom_Subsidy.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is attribute metadata. Nothing in the getter checks or trims the text
    ''' returned from the applicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder text is non-empty, so the discount description stays visible in
                ' read mode in the designer.
                Return "(DiscountDsc Value)"
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.DiscountDsc
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_DiscountDsc", tmpValue) Then
                ' The default text "Discount" matches the default for TransferedFrom_Discount.
                ' Without a translation or user label, the two fields show the same caption.
                tmpValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' Nothing and "" both hide the discount description in read mode.
                            If TransferedFrom_DiscountDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount and DiscountDsc are hidden separately in read mode. A zero discount with a
    ''' description shows only the description, and a non-zero discount with a blank description
    ''' shows only the amount.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder 1 is non-zero, so the designer keeps the discount visible in
                ' read mode and its formatted text shows one unit of the current currency.
                Return 1
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    ' Nothing converts to 0 for a Decimal, so with no linked applicant the
                    ' discount reads as 0 and is hidden in read mode.
                    Return Nothing
                Else
                    Return tmpLK.Discount
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_Discount", tmpValue) Then
                ' With an en-US current culture and no user value, a discount of 5 formats as
                ' "$5.00". A negative discount follows that culture's negative currency pattern.
                tmpValue = String.Format("{0:c}", TransferedFrom_Discount)
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Discount", tmpValue) Then
                ' This caption asks for the key Discount, while the description asks for
                ' DiscountDsc. A translation under DiscountDsc is therefore enough to give the two
                ' fields different captions.
                tmpValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Discount_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' A discount of exactly 0 is treated as empty. Any other value,
                            ' including a negative one, is shown.
                            If TransferedFrom_Discount = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Narrative has the same 255-character metadata as DiscountDsc, and as there the getter passes
    ''' the applicant's text through unchanged.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-empty placeholder keeps Narrative visible in read mode in the designer.
                Return "(Narrative Value)"
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.Narrative
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Narrative", tmpValue) Then
                tmpValue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Narrative_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' As with the other strings, Nothing and "" are both hidden in read
                            ' mode.
                            If TransferedFrom_Narrative = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DateTime? lets a missing date be represented as no value. Both the formatted text and the
    ''' read-mode check test it with HasValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder has a value, so the designer shows a formatted date and
                ' keeps Finish Date visible in read mode.
                Return CDate("01-Jan-2000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.FinishDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The value getter is called twice, once for HasValue and once as the format argument. Each
    ''' evaluation therefore reads the applicant lookup twice and relies on both reads agreeing.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_FinishDate", tmpValue) Then
                ' When there is no date the result stays "", so no placeholder text ever appears.
                ' A user-supplied format is still tried first.
                If TransferedFrom_FinishDate.HasValue Then
                    ' The month abbreviation comes from CurrentUICulture. Under an English UI
                    ' culture, 3 March 2024 formats as "03-Mar-24".
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_FinishDate)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_FinishDate", tmpValue) Then
                ' The default caption is "Finish Date". A translation under FinishDate or a user
                ' label under TransferedFrom_FinishDate replaces it.
                tmpValue = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return tmpValue
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_FinishDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' A finish date with no value is hidden in read mode. A missing
                            ' applicant also gives no value.
                            If Not TransferedFrom_FinishDate.HasValue Then Return False Else Return True
                        ' Outside read mode the finish date is shown even without a value, in
                        ' which case its formatted text stays at its initial value.
                        Case Else
                            Return True
                    End Select

            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder has a value, so the formatted text is not empty in the
                ' designer.
                Return CDate("01-Jan-2000")
            Else
                Dim tmpLK As LKTuitionApplicantViewModel = Me.TransferedFrom_TuitionApplicantLK
                If tmpLK Is Nothing Then
                    Return Nothing
                Else
                    Return tmpLK.LeaveRequestNotificationDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like the finish date, this property calls the value getter twice per evaluation when no user
    ''' value is supplied.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetFormattedValue("TransferedFrom_LeaveRequestNotificationDate", tmpValue) Then
                ' No date leaves the text as "". The culture and pattern are the same as for the
                ' finish date.
                If TransferedFrom_LeaveRequestNotificationDate.HasValue Then
                    ' The "dd-MMM-yy" pattern pads the day to two digits and keeps only the last
                    ' two digits of the year. Day 5 renders as "05", and a year ending in 07
                    ' renders as "07".
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label() As String
        Get
            Dim tmpValue As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_LeaveRequestNotificationDate", tmpValue) Then
                ' The bare key "LeaveRequestNotificationDate" falls back to the shorter default
                ' text "Notification".
                tmpValue = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return tmpValue
        End Get
    End Property

End Class
