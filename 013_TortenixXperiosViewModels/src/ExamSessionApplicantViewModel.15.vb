' Exposes the pupil and contact data behind an exam session applicant as read-only properties that
' a view can bind to, one group of properties per field. Each value getter returns a fixed
' placeholder when Bootstrapper.IsDesignMode is set and otherwise reads the matching member of
' PupilID_PupilLK, so every field depends on that one shared object. The label, visibility and
' formatting getters each ask a user hook first (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue) and fall back to built-in rules only when the hook gives no answer. The
' visibility rules also read ViewMode and the field's own value getter. No result is cached, so
' each read is worked out again from these sources.
Imports Tortenix.Xperios.Core

''' <summary>
''' Read-only view model over the pupil behind an exam session applicant. Each field comes as a
''' group: the value read through PupilID_PupilLK, a _Label caption, a _Visible flag and, for dates,
''' a _Formatted string. Nothing here writes back to the pupil.
''' </summary>
Public Partial Class ExamSessionApplicantViewModel


#Region "PupilID_EducationEstablishment Properties"

    ''' <summary>
    ''' Caption for the education establishment field. When UserGetLabelDsc returns True,
    ''' FieldLabelDsc is returned exactly as it stands after that call, even if it is empty. Only a
    ''' False result reaches the language lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            ' Starting at "" means that a True result from UserGetLabelDsc that leaves the
            ' variable untouched still yields "" rather than Nothing.
            Dim FieldLabelDsc As String = ""

            ' The user label is looked up under the prefixed name PupilID_EducationEstablishment.
            ' The language fallback uses the bare field name as its key and an English default
            ' text.
            If UserGetLabelDsc("PupilID_EducationEstablishment", FieldLabelDsc) = False Then
                ' The language string replaces FieldLabelDsc entirely, so anything the user hook
                ' put into the variable before it returned False is discarded.
                FieldLabelDsc = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The visibility order is fixed. An explicit user Hide or Show wins. With no user setting, the
    ''' field is shown, except that in View mode it is hidden when it has no value. Any other result
    ''' from UserCodeCheckVisibility hides it, so a new enum member stays hidden until it gets its
    ''' own case.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            ' The hook is keyed by the same prefixed name as the label lookup, so one string
            ' controls both the caption and the visibility of this field.
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only when the hook gives no answer. An explicit Show
                    ' therefore keeps even an empty field visible in View mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = on strings treats Nothing as equal to "". A field that is
                            ' Nothing, for example because PupilID_PupilLK is Nothing, is
                            ' therefore hidden just like an empty one.
                            If PupilID_EducationEstablishment = "" Then Return False
                        ' Outside View mode, an empty field is still shown.
                        Case Else
                    End Select

                    ' Reached in every mode other than View, and in View mode whenever the value
                    ' is not empty.
                    Return True

                ' Unrecognised visibility results hide the field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_ContactShareInfoQuestionDate Properties"

    ''' <summary>
    ''' The attribute links this property to the ContactShareInfoQuestionDate column of tblPupil.
    ''' The value is typed Date?, so a missing date is a distinct state rather than a default date.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' In design mode, a fixed placeholder is returned and PupilID_PupilLK is not read.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' If PupilID_PupilLK is Nothing, ?. yields a Date? with no value, and the field counts
            ' as empty everywhere below.
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the question date. The Label and Visible getters do not use it, so an
    ''' override supplied here changes only what is shown and never decides whether the field is
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            ' Same "" start as in the label getters: a True result from UserGetFormattedValue that
            ' leaves the variable unchanged returns "".
            Dim FieldValueString As String = ""

            ' A user-supplied formatted value wins outright, and the date is formatted only when
            ' UserGetFormattedValue returns False. With no override and no date, the result stays
            ' "" rather than Nothing.
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", FieldValueString) = False Then
                ' The date property is read once here and again when formatting. Each read repeats
                ' the design-mode check and the PupilID_PupilLK lookup. In design mode the
                ' placeholder gives a value, so this branch runs and the designer shows formatted
                ' text.
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The month abbreviation follows the UI culture, not CurrentCulture. For
                    ' example, 5 March 2009 gives "05-Mar-09" under an English UI culture. The
                    ' two-digit year drops the century, so 1909 and 2009 print the same.
                    FieldValueString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return FieldValueString
        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern as every label here: the prefixed name for the user hook, and the bare
    ''' column name with a spaced-out default for the language lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same override order as the other Visible getters. Only the emptiness test differs, because
    ''' this field is a Date? rather than a string.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            ' An explicit Show from the hook keeps the date visible in View mode even when it has
            ' no value.
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Reached only when the hook leaves the decision to the code below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For dates, only a Date? without a value counts as empty. Any actual
                            ' date, however old, passes this test.
                            If PupilID_ContactShareInfoQuestionDate.HasValue = False Then Return False
                        Case Else
                    End Select

                    ' In design mode the placeholder date has a value, so this line is reached in
                    ' every mode.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Contact1ShareInfoAllowed Properties"

    ''' <summary>
    ''' Typed Boolean rather than Boolean?, so this property has no empty state of its own, unlike
    ''' the date and Guid fields.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            ' False in design mode. The visibility rule below never reads this value, so the
            ' placeholder does not affect whether the field is shown.
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads the flag through the ?. operator and returns it as a Boolean.
            Return PupilID_PupilLK?.Contact1ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' The default caption keeps the digit in "Contact 1". The key passed to the user hook is the
    ''' prefixed name, not the caption text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of this flag depends only on the hook and never on its value or ViewMode, as the
    ''' empty View case below shows.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            ' A hook result of Hide is the only way to remove this flag from the form.
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        ' A Boolean is never treated as empty, so this View case adds no
                        ' condition. With no user setting, the flag shows in every mode, including
                        ' when it is False.
                        Case Else
                    End Select

                    ' Every mode arrives here when no user setting applies.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Contact2ShareInfoAllowed Properties"

    ''' <summary>
    ''' Mirrors the contact 1 flag exactly. The two flags share nothing except the PupilID_PupilLK
    ''' object they are read from.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            ' Design mode gives False here too, so both contact flags look the same in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.Contact2ShareInfoAllowed
        End Get
    End Property

    ''' <summary>
    ''' Keyed separately from contact 1, so each contact's caption can be overridden on its own.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The rule is identical to the contact 1 flag. A change to one Visible getter does not affect
    ''' the other, since each has its own copy of the logic.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' This empty View case has no effect. View and every other mode fall
                        ' through to Return True.
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_NationalityCode Properties"

    ''' <summary>
    ''' MaxLength:=3 is declared only on the attribute. This getter neither trims nor checks the
    ''' length, so a longer value from PupilID_PupilLK is returned whole.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            ' The design placeholder is a non-empty string, so in design mode the View rule below
            ' keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return "(NationalityCode Value)"
            ' When PupilID_PupilLK is Nothing, the ?. operator gives Nothing, which the View rule
            ' treats as empty.
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' The default caption, "Nationality Code", differs from the key "NationalityCode" only by the
    ''' space.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_NationalityCode", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            ' A hook result of Hide wins even when a nationality code is present.
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty or Nothing nationality code hides the field in View mode.
                            ' The length limit of 3 plays no part in visibility.
                            If PupilID_NationalityCode = "" Then Return False
                        ' In any mode other than View, the nationality code is shown even when it
                        ' is Nothing.
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_EthnicGroup Properties"

    ''' <summary>
    ''' Held as a Guid? identifier. This getter passes it through as read and does not turn it into
    ''' display text.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Guid?
        Get
            ' A Guid parsed from a constant and wrapped in Guid? always has a value, so in design
            ' mode the HasValue test below keeps the field visible.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing PupilID_PupilLK and a pupil with no ethnic group both give a Guid? without
            ' a value.
            Return PupilID_PupilLK?.EthnicGroup
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            ' Prefixed key for the user hook. The language fallback uses "EthnicGroup" with the
            ' default "Ethnic Group".
            If UserGetLabelDsc("PupilID_EthnicGroup", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            ' Same override order as the other fields. Only the HasValue test below is specific to
            ' Guid? values.
            Select Case UserCodeCheckVisibility("PupilID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The test is on HasValue only, so any EthnicGroup Guid that is
                            ' present keeps the field visible in View mode.
                            If PupilID_EthnicGroup.HasValue = False Then Return False
                        Case Else
                    End Select

                    ' Reached in non-View modes whether or not an ethnic group is set.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_DOB Properties"

    ''' <summary>
    ''' The design-mode placeholder below is a string that VB converts to Date? implicitly. The live
    ''' value comes straight from PupilID_PupilLK with no conversion.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' A pupil with no DOB and a missing PupilID_PupilLK look the same here: both give a
            ' Date? without a value.
            Return PupilID_PupilLK?.DOB
        End Get
    End Property

    ''' <summary>
    ''' Date of birth as display text, with the user override keyed "PupilID_DOB". With no override,
    ''' a DOB of 15 July 2015 gives "15-Jul-15" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim FieldValueString As String = ""

            ' A True result from the hook skips formatting entirely, so the override also applies
            ' when no DOB is stored.
            If UserGetFormattedValue("PupilID_DOB", FieldValueString) = False Then
                If PupilID_DOB.HasValue Then
                    ' Same dd-MMM-yy format as the other date. For a date of birth, the two-digit
                    ' year means 1915 and 2015 both show as "15".
                    FieldValueString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            ' The result is "" when there is no override and no DOB, never Nothing from this path.
            Return FieldValueString
        End Get
    End Property

    ''' <summary>
    ''' Both the language key and the default text are "DOB", so with no translation the caption is
    ''' the abbreviation itself.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_DOB", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw Date?, not the Formatted string, so a user-formatted value of "" still leaves
    ''' a stored DOB visible.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' With no user setting, a pupil with no recorded DOB is hidden in View
                            ' mode and shown in every other mode.
                            If PupilID_DOB.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Gender Properties"

    ''' <summary>
    ''' Gender is also a Guid? identifier, passed through without being turned into text.
    ''' </summary>
    <VSEditor("tblPupil", "Gender")>
    Public ReadOnly Property PupilID_Gender As Guid?
        Get
            ' As with the ethnic group, the design-mode Guid has a value, so the field shows in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives a Guid? without a value when PupilID_PupilLK is Nothing.
            Return PupilID_PupilLK?.Gender
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            ' Prefixed key for the hook. The key and default text for the language lookup are both
            ' "Gender".
            If UserGetLabelDsc("PupilID_Gender", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A gender that is not set hides the field only in View mode and only
                            ' when the hook gave no answer.
                            If PupilID_Gender.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_FirstName Properties"

    ''' <summary>
    ''' From here on, the fields are tied to tblContact rather than tblPupil, but they are still
    ''' read through the same PupilID_PupilLK object.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property PupilID_FirstName As String
        Get
            ' Design mode returns a descriptive placeholder, not a real name, and does not read
            ' PupilID_PupilLK.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The first name is passed through unchanged. A name made only of spaces is not equal
            ' to "", so it stays visible in View mode.
            Return PupilID_PupilLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' The hook key is "PupilID_FirstName", while the language fallback uses "FirstName".
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_FirstName", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' The same three-way override applies to every tblContact field that follows.
    ''' </summary>
    Public ReadOnly Property PupilID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As elsewhere, Nothing and "" both count as empty here. A pupil with
                            ' no first name, or no loaded pupil at all, hides this field in View
                            ' mode.
                            If PupilID_FirstName = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_AddressLine1 Properties"

    ''' <summary>
    ''' Linked to the AddressLine1 column of tblContact. The 50-character limit is declared on the
    ''' attribute, and this getter does not enforce it.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine1 As String
        Get
            ' The design placeholder is non-empty, so the address line is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            ' Returns Nothing when PupilID_PupilLK is Nothing. Nothing counts as empty in the View
            ' test below.
            Return PupilID_PupilLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_AddressLine1", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only "" or Nothing hides the line. A value of only whitespace counts
                            ' as present.
                            If PupilID_AddressLine1 = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_AddressLine2 Properties"

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property PupilID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Passed through unchanged from PupilID_PupilLK.
            Return PupilID_PupilLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_AddressLine2", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_AddressLine2 = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Town Properties"

    ''' <summary>
    ''' Linked to the Town column of tblContact, with a declared limit of 50 that this getter does
    ''' not apply.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' A non-empty placeholder in design mode, so the field is visible there.
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return PupilID_PupilLK?.Town
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Town", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty town hides the field only in View mode. In other modes it
                            ' stays visible even when empty.
                            If PupilID_Town = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_County Properties"

    ''' <summary>
    ''' The county follows the same pattern as town, with its own declared limit of 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return PupilID_PupilLK?.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_County", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same emptiness test as the other text fields: Nothing or "" only.
                            If PupilID_County = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_PostCode Properties"

    ''' <summary>
    ''' Post code, declared with a limit of 10 on the attribute. The value is not trimmed,
    ''' reformatted or checked here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            ' The placeholder "(PostCode Value)" is longer than 10 characters. The getter returns
            ' it as is, since it checks no length.
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return PupilID_PupilLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_PostCode", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A post code of only spaces is not "", so it keeps the field visible
                            ' in View mode.
                            If PupilID_PostCode = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_CountryCode Properties"

    ''' <summary>
    ''' Country code, declared with a limit of 3 like the nationality code, and returned as stored.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            ' Non-empty placeholder, so the country code is visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_CountryCode", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing or "" hides the country code in View mode when the hook
                            ' gives no answer.
                            If PupilID_CountryCode = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Email Properties"

    ''' <summary>
    ''' Email address, declared with a limit of 100. The getter does no validation or normalisation.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            ' Design mode returns a placeholder that is not an email address, since this getter
            ' does no validation.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return PupilID_PupilLK?.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Email", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only an absent or empty email hides the field in View mode. Its
                            ' content is not checked.
                            If PupilID_Email = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Mobile1 Properties"

    ''' <summary>
    ''' First mobile number, declared with a limit of 20 and returned as stored text.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Mobile1", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty mobile number hides the field in View mode, following the
                            ' same rule as the other contact fields.
                            If PupilID_Mobile1 = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_LandLine1 Properties"

    ''' <summary>
    ''' First landline number, with the same declared limit of 20 as the mobile number.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return PupilID_PupilLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_LandLine1", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing or "" hides the landline in View mode when no user setting
                            ' applies.
                            If PupilID_LandLine1 = "" Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_ZendevioContactID Properties"

    ''' <summary>
    ''' An external contact identifier held as a Guid?. Like the other Guid fields, it is returned
    ''' without being turned into text.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            ' The parsed Guid gives the Guid? a value, so the field shows in design mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing PupilID_PupilLK gives a Guid? without a value, which hides the field in
            ' View mode.
            Return PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_ZendevioContactID", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            ' An explicit Show keeps the identifier visible even when it has no value.
            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a ZendevioContactID without a value is hidden in View mode.
                            If PupilID_ZendevioContactID.HasValue = False Then Return False
                        Case Else
                    End Select

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_BlockAllCommunication Properties"

    ''' <summary>
    ''' This flag is display only. No getter in this class reads it, so the email, phone and address
    ''' fields show the same data whatever its value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Design mode gives False. The visibility rule ignores the value, so this has no
            ' effect on what is shown.
            If Bootstrapper.IsDesignMode Then Return False
            ' Read through the ?. operator and returned as a Boolean, like the two share-info
            ' flags.
            Return PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Caption keyed "PupilID_BlockAllCommunication" for the user hook and "BlockAllCommunication"
    ''' for the language lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_BlockAllCommunication", FieldLabelDsc) = False Then
                FieldLabelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the share-info flags, this Boolean is never treated as empty. With no
                    ' user setting, it shows in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select

                    ' Every mode arrives here unless the hook returned Hide or an unrecognised
                    ' result.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Archive Properties"


    ''' <summary>
    ''' Caption for Archive. The hook key is "PupilID_Archive", and both the language key and the
    ''' default text are "Archive".
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim FieldLabelDsc As String = ""

            If UserGetLabelDsc("PupilID_Archive", FieldLabelDsc) = False Then
                ' The fallback text is the same as the key, so an untranslated caption reads
                ' "Archive".
                FieldLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return FieldLabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' Decided by the user hook and ViewMode alone. No pupil value is read here, so a
            ' Nothing PupilID_PupilLK does not change the result.
            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This rule tests no value. With no user setting, Archive shows in every mode,
                    ' and only an explicit user Hide removes it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                        Case Else
                    End Select

                    ' Reached whenever the hook returns Notspecified, in every mode.
                    Return True

                Case Else
                    ' Unrecognised hook results hide Archive, as they do for every other field
                    ' here.
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
