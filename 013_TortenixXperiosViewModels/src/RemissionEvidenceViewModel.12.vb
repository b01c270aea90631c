' Exposes fields of the linked tuition applicant on the remission evidence view model as read-only
' properties, each with a display label, a visibility flag and, for dates and numbers, a formatted
' string. Every value property reads Me.TuitionApplicant_TuitionApplicantLK and forwards one of
' its members, or returns a fixed placeholder while Bootstrapper.IsDesignMode is set. Labels ask
' UserGetLabelDsc for an override first, then fall back to XperiosLanguage. Visibility asks
' UserCodeCheckVisibility first; only when that gives Notspecified does the view mode decide, and
' in Input mode an empty value hides the field. Formatted strings follow the same pattern through
' UserGetFormattedValue.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
    ''' <summary>
    ''' Decides whether the term 6 invoice line field is shown, using the three-step rule that every
    ''' _Visible property in this class follows: user code first, then view mode, then the value
    ''' itself.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible As Boolean
        Get
            ' The user-code hook is checked first under the field's full property name, so an
            ' explicit Hide or Show always wins over the defaults below.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code rule, only Input mode looks at the value; any other view
                    ' mode skips the inner check and falls through to Return True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' In Input mode a null line ID hides the field, so a line ID of
                            ' Nothing gives False while any value gives True.
                            If Not Me.TuitionApplicant_Term6InvoiceLineID.HasValue Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, which hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's pupil school class; the attribute tags it with a table and column
    ''' name and a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)> Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
        Get
            ' At design time a fixed placeholder string is returned, so a designer surface shows
            ' text without a lookup being resolved.
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(PupilSchoolClass Value)"
                Return result
            Else
                ' The lookup is read once into a local, so the null check and the member read
                ' below use the same instance.
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' With no linked applicant the property yields Nothing, which the _Visible
                    ' check treats as empty.
                    Return Nothing
                Else
                    Return applicantLK.PupilSchoolClass
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resolves the caption for the pupil school class field: a user-supplied label if there is
    ''' one, otherwise a language string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc is expected to fill result and return True when it supplies a label;
            ' on False the value it left is replaced below.
            If Not Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", result) Then
                ' The first argument is the language key and the second the English text given for
                ' it here.
                result = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible As Boolean
        Get
            ' Same three-step visibility rule as above, keyed on the school class field name.
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' VB string equality treats Nothing as equal to "", so in Input mode
                            ' both a missing applicant and a blank class hide the field; "5B"
                            ' keeps it visible.
                            If (Me.TuitionApplicant_PupilSchoolClass = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's gender as a nullable Guid taken from the lookup.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")> Public ReadOnly Property TuitionApplicant_Gender As System.Nullable(Of System.Guid)
        Get
            ' The design-time branch returns a fixed parsed Guid so bound editors have a non-null
            ' value to show.
            If Bootstrapper.IsDesignMode Then
                Dim result As Guid? = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' Returning Nothing from a Nullable(Of Guid) property gives a value with
                    ' HasValue False, which the _Visible check relies on.
                    Return Nothing
                Else
                    Return applicantLK.Gender
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the gender field, override first and then the "Gender" language key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Gender_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_Gender", result) Then
                result = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for gender, following the shared user-code, then view-mode rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' A gender with no value, including one missing because no applicant
                            ' is linked, hides the field in Input mode.
                            If Not Me.TuitionApplicant_Gender.HasValue Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the pupil's school year; the attribute gives a MaxLength of 10.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)> Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
        Get
            ' Design-time placeholder text in place of the real year.
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(PupilSchoolYear Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.PupilSchoolYear
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the school year field, with "Pupil School Year" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", result) Then
                result = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the school year field under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' Nothing and "" both compare equal to "" here, so an unset year hides
                            ' the field only in Input mode.
                            If (Me.TuitionApplicant_PupilSchoolYear = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the pupil's date of birth as a nullable DateTime.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")> Public ReadOnly Property TuitionApplicant_PupilDOB As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the design-time literal into a fixed date so date editors render
                ' something at design time.
                Dim result As DateTime? = CDate("01-Jan-2000")
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' Nothing here becomes a DateTime? with no value, which both the _Formatted
                    ' and _Visible properties test.
                    Return Nothing
                Else
                    Return applicantLK.PupilDOB
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Produces the display text for the pupil's date of birth, leaving it empty when there is no
    ''' date.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
        Get
            Dim result As String = ""

            ' A user formatting hook gets first chance; only when it returns False is the built-in
            ' format applied.
            If Not Me.UserGetFormattedValue("TuitionApplicant_PupilDOB", result) Then
                ' With no date, result keeps its initial "", so a missing date shows as blank
                ' rather than a default date.
                If Me.TuitionApplicant_PupilDOB.HasValue Then
                    ' Formats with the current UI culture's month names; 5 March 2012 becomes
                    ' "05-Mar-12" under an English UI culture.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_PupilDOB)
                End If
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the pupil date of birth field, with "Pupil DOB" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_PupilDOB", result) Then
                result = XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil date of birth under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' In Input mode a date of birth without a value hides the field; any
                            ' date keeps it shown.
                            If Not Me.TuitionApplicant_PupilDOB.HasValue Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's VAT code as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")> Public ReadOnly Property TuitionApplicant_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As Guid = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' Because Guid is a value type, Nothing here becomes Guid's default value
                    ' rather than a null.
                    Return Nothing
                Else
                    Return applicantLK.VATCode
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the VAT code field, with "VATCode" as the fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the VAT code field; unlike the others its Input-mode branch makes no value
    ''' test.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Input case is empty, so with no user-code rule this field is shown in
                    ' every view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's remission description; the attribute names a different table from
    ''' the pupil fields and gives MaxLength 50.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)> Public ReadOnly Property TuitionApplicant_RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(RemissionDsc Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' No linked applicant yields Nothing, which the visibility check below treats
                    ' as an empty description.
                    Return Nothing
                Else
                    Return applicantLK.RemissionDsc
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the remission description, falling back to the key "RemissionDsc" with the text
    ''' "Remission".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_RemissionDsc", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the remission description under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' A blank or missing description hides the field in Input mode only;
                            ' in other modes it stays visible even when empty.
                            If (Me.TuitionApplicant_RemissionDsc = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the remission type; the attribute limits it to one character.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)> Public ReadOnly Property TuitionApplicant_RemissionType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is longer than the one-character MaxLength, as it is
                ' only shown at design time.
                Dim result As String = "(RemissionType Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.RemissionType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the remission type field, with "Remission Type" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_RemissionType", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the remission type under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' An empty or missing type code hides the field in Input mode; any
                            ' one-character code keeps it shown.
                            If (Me.TuitionApplicant_RemissionType = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the remission value as a nullable Single from the lookup.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")> Public ReadOnly Property TuitionApplicant_RemissionValue As System.Nullable(Of Single)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design time shows the value 1 so numeric editors have something to display.
                Dim result As Single? = CSng(1)
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.RemissionValue
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Produces display text for the remission value, giving user formatting first refusal.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
        Get
            Dim result As String = ""

            If Not Me.UserGetFormattedValue("TuitionApplicant_RemissionValue", result) Then
                ' Without a format provider String.Format uses the current culture, not the UI
                ' culture used for dates; a null value formats as "" and 2.5 as "2.5" under an
                ' English culture.
                result = String.Format("{0}", Me.TuitionApplicant_RemissionValue)
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the remission value field, with "Remission Value" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_RemissionValue", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the remission value under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' Comparing a nullable Single with 0 gives a null Boolean when the
                            ' value is missing, and If treats that as False; so in Input mode only
                            ' an exact 0 hides the field, while a missing value or 2.5 leaves it
                            ' shown.
                            If (Me.TuitionApplicant_RemissionValue = 0) Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the subsidy description, tagged with its own table and a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)> Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(SubsidyDsc Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' No linked applicant yields Nothing, treated as empty by the visibility
                    ' check.
                    Return Nothing
                Else
                    Return applicantLK.SubsidyDsc
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the subsidy description, with the key "SubsidyDsc" and the text "Subsidy".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_SubsidyDsc", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the subsidy description under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' In Input mode a blank or missing description hides the field; other
                            ' modes show it regardless.
                            If (Me.TuitionApplicant_SubsidyDsc = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the subsidy type code, limited by the attribute to one character.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)> Public ReadOnly Property TuitionApplicant_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(SubsidyType Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.SubsidyType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the subsidy type field, with "Subsidy Type" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_SubsidyType", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the subsidy type under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' Nothing and "" both count as empty here, so either hides the type in
                            ' Input mode.
                            If (Me.TuitionApplicant_SubsidyType = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the subsidy value as a nullable Single.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")> Public ReadOnly Property TuitionApplicant_SubsidyValue As System.Nullable(Of Single)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder value of 1.
                Dim result As Single? = CSng(1)
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.SubsidyValue
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the subsidy value, user formatting first and then a plain current-culture
    ''' format.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
        Get
            Dim result As String = ""

            If Not Me.UserGetFormattedValue("TuitionApplicant_SubsidyValue", result) Then
                ' A missing value gives "", and any number is written with the current culture's
                ' default Single formatting.
                result = String.Format("{0}", Me.TuitionApplicant_SubsidyValue)
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the subsidy value field, with "Subsidy Value" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_SubsidyValue", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the subsidy value under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' As with the remission value, only an exact 0 hides the field in
                            ' Input mode; a null comparison result counts as False and leaves it
                            ' shown.
                            If (Me.TuitionApplicant_SubsidyValue = 0) Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the activity plan description, with a MaxLength of 100 from the attribute.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(ActivityPlanDsc Value)"
                Return result
            Else
                ' Read once so the null test and the member read see the same lookup instance.
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.ActivityPlanDsc
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the activity plan field, falling back to the key "ActivityPlanDsc" with the text
    ''' "Activity Plan".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the activity plan description under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' A blank or missing plan description hides the field in Input mode
                            ' only.
                            If (Me.TuitionApplicant_ActivityPlanDsc = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's first name; the attribute's table argument is empty and MaxLength
    ''' is 30.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)> Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder in place of a real name.
                Dim result As String = "(FirstName Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.FirstName
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the first name field, with "First Name" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first name under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' In Input mode a missing or blank first name hides the field; "Ann"
                            ' keeps it shown.
                            If (Me.TuitionApplicant_FirstName = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's last name, with the same empty table argument and MaxLength 30.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)> Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As String = "(LastName Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.LastName
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the last name field, with "Last Name" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last name under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' Nothing and "" both hide the last name in Input mode.
                            If (Me.TuitionApplicant_LastName = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the communication-block flag as a nullable Boolean.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property TuitionApplicant_BlockAllCommunication As System.Nullable(Of Boolean)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design time shows False so a check box renders in its unticked state.
                Dim result As Boolean? = False
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' No linked applicant yields a Boolean? with no value, distinct from an
                    ' explicit False.
                    Return Nothing
                Else
                    Return applicantLK.BlockAllCommunication
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the communication-block field, with "Block All Communication" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the communication-block flag; its Input-mode branch makes no value test.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The empty Input case means the flag is shown in every view mode unless
                        ' user code hides it, even when unset.
                        Case TortenixCoreEnums.ViewModeEnum.Input

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the venue contact name, with a MaxLength of 100 from the attribute.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)> Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder reads "(ContactName Value)" rather than repeating
                ' the property's own field name.
                Dim result As String = "(ContactName Value)"
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    Return Nothing
                Else
                    Return applicantLK.VenueContactName
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the venue contact name, with "Venue Contact Name" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_VenueContactName", result) Then
                result = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the venue contact name under the shared rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Input
                            ' In Input mode a blank or missing contact name hides the field.
                            If (Me.TuitionApplicant_VenueContactName = "") Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the service type category as a non-nullable Byte.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")> Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Dim result As Byte
                ' The design-time value is 1, converted explicitly to Byte.
                result = CType(1, Byte)
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' Byte is a value type, so Nothing here becomes 0 and a missing applicant
                    ' cannot be told apart from a category of 0.
                    Return Nothing
                Else
                    Return applicantLK.ServiceTypeCategory
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the service type category, with "Service Type Category" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the service type category; the Input-mode branch makes no value test.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' With the Input case empty, the category is shown in every view mode,
                        ' including a value of 0, unless user code hides it.
                        Case TortenixCoreEnums.ViewModeEnum.Input

                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Forwards the applicant's own date of birth as a nullable DateTime; the attribute's table
    ''' argument is empty.
    ''' </summary>
    <VSEditor("", "DOB")> Public ReadOnly Property TuitionApplicant_DOB As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design time shows the same fixed date as the pupil date of birth.
                Dim result As DateTime? = CDate("01-Jan-2000")
                Return result
            Else
                Dim applicantLK As LKTuitionApplicantViewModel = Me.TuitionApplicant_TuitionApplicantLK
                If applicantLK Is Nothing Then
                    ' Nothing here gives a DateTime? without a value, which the _Formatted
                    ' property tests.
                    Return Nothing
                Else
                    Return applicantLK.DOB
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date of birth, giving user formatting first refusal and leaving it
    ''' blank when there is no date.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim result As String = ""

            If Not Me.UserGetFormattedValue("TuitionApplicant_DOB", result) Then
                ' Only a date with a value is formatted; otherwise result stays "".
                If Me.TuitionApplicant_DOB.HasValue Then
                    ' Uses the current UI culture with a two-digit year, so 1 January 2000 becomes
                    ' "01-Jan-00" under an English UI culture.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_DOB)
                End If
            End If

            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the date of birth field, falling back to the key "DOB" with the text "DOB".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant_DOB", result) Then
                result = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return result
        End Get
    End Property

#End Region

End Class
