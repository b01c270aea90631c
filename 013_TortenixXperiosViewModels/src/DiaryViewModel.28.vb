' Exposes fields of the applicant record linked to this diary view model as read-only,
' display-ready properties of the partial view model. Each field has up to four members: a value
' getter that reads from TuitionApplicant_TuitionApplicantLK and returns a placeholder in design
' mode, a _Label getter, a _Visible getter, and, for dates and numbers, a _Formatted getter. The
' label, visibility and formatting getters first call user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) with a key equal to the property name, and use
' built-in defaults only when a hook gives no answer. No member here stores state, so each read
' re-evaluates the lookup and the hooks.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModel

#Region "Properties"

    ''' <summary>
    ''' Visibility is decided in two stages: the user-code answer wins outright (Hide gives False,
    ''' Show gives True), and only Notspecified falls through to the view-mode rule. For example,
    ''' with Notspecified in Blank mode and a Nothing invoice line ID, the field is hidden. In any
    ''' other mode it is shown even when the ID is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Visible() As Boolean
        Get
            ' The key passed here is the property name without its _Visible suffix, the same key
            ' style the label and formatting hooks receive, so one user-code entry can cover all
            ' aspects of a field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the user code gave no opinion, so the default rule depends on
                ' ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' In Blank mode an empty field is hidden, so only fields that hold
                            ' data take up space.
                            If (TuitionApplicant_Term6InvoiceLineID Is Nothing) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                ' Any enum value other than the three handled above hides the field, so a new or
                ' unexpected result does not show it.
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' The attribute carries the source table and column names and a maximum length of 20 for
    ''' editor use.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass As String
        Get
            ' In the designer there is no loaded record, so fixed text is returned to give the
            ' bound control visible content.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(PupilSchoolClass Value)"
            End If

            ' Null-conditional access returns Nothing when no applicant is linked, instead of
            ' throwing.
            Return TuitionApplicant_TuitionApplicantLK?.PupilSchoolClass

        End Get

    End Property
    ''' <summary>
    ''' The label text comes from a user-code override first, then from the language table with the
    ''' readable fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Label As String
        Get
            Dim strOutput As String = ""
            ' When UserGetLabelDsc reports False, anything it wrote to strOutput is ignored and
            ' the language lookup is used instead.
            If (UserGetLabelDsc("TuitionApplicant_PupilSchoolClass", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This follows the same Hide/Show/Notspecified sequence as the other _Visible getters, with an
    ''' emptiness test suited to a string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolClass_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' applicant and an empty class hide the field in Blank mode.
                            If (TuitionApplicant_PupilSchoolClass = "") Then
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
    ''' A nullable Guid, so Nothing means no value is set or no applicant is linked.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public ReadOnly Property TuitionApplicant_Gender As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' This returns Nothing when the lookup is absent. The Blank-mode visibility test below
            ' relies on that Nothing.
            Return TuitionApplicant_TuitionApplicantLK?.Gender


        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_Gender_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_Gender", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("Gender", "Gender")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Gender uses the standard visibility sequence. Its Blank-mode test checks for Nothing,
    ''' because a Guid has no empty-string form.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Gender_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' Only a missing value hides the field. Any Guid that is present,
                            ' whatever its value, counts as data and shows it.
                            If (TuitionApplicant_Gender Is Nothing) Then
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
    ''' The attribute records a maximum length of 10 for this column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(PupilSchoolYear Value)"
            End If

            ' If there is no applicant lookup, this yields Nothing, which the visibility and label
            ' logic treat as empty.
            Return TuitionApplicant_TuitionApplicantLK?.PupilSchoolYear

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_PupilSchoolYear", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This uses the same Hide/Show/Notspecified decision as the other _Visible getters, with a
    ''' string emptiness test in Blank mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' Comparing with "" also matches Nothing, so a missing school year is
                            ' hidden in Blank mode just as an empty one is.
                            If (TuitionApplicant_PupilSchoolYear = "") Then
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
    ''' A nullable date. The _Formatted getter below turns it into display text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilDOB")>
    Public ReadOnly Property TuitionApplicant_PupilDOB As Date?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' CDate parses this literal with the current culture's date rules, so the
                ' placeholder comes from text rather than a date literal.
                Return CDate("01-Jan-2000")
            End If

            ' This returns Nothing if no applicant is linked or the date of birth is unset.
            Return TuitionApplicant_TuitionApplicantLK?.PupilDOB

        End Get

    End Property
    ''' <summary>
    ''' The formatted text comes from the user-code formatter first. Without an override, a present
    ''' date is formatted and a missing one yields strOutput. For example, with no override and a
    ''' date of 5 March 2010 under an English UI culture, the result is "05-Mar-10".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Formatted As String
        Get
            Dim strOutput As String = ""
            ' A True result means user code supplied the display text in strOutput, so the
            ' built-in format is skipped.
            If (UserGetFormattedValue("TuitionApplicant_PupilDOB", strOutput) = False) Then
                ' The double negative checks that the date has a value before formatting.
                ' Otherwise control falls to the final return.
                If (TuitionApplicant_PupilDOB Is Nothing = False) Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' MMM follows the interface language. The two-digit year drops the century.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_PupilDOB)
                End If
            Else
                Return strOutput
            End If
            ' This is reached only when the hook declined and the date is Nothing. It returns
            ' strOutput, which stays "" unless the hook changed it while still returning False.
            Return strOutput
        End Get

    End Property
    ''' <summary>
    ''' The label default is the language entry PupilDOB with "Pupil DOB" as fallback text, unless
    ''' user code overrides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_PupilDOB", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("PupilDOB", "Pupil DOB")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This uses the standard visibility sequence. In Blank mode a missing date of birth hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilDOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' The test checks only for Nothing, so any stored date, even a very
                            ' old one, shows the field.
                            If (TuitionApplicant_PupilDOB Is Nothing) Then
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
    ''' The VAT code is held as a nullable Guid identifier, not as display text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property TuitionApplicant_VATCode As Guid?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Null propagation makes this Nothing when the applicant lookup is absent.
            Return TuitionApplicant_TuitionApplicantLK?.VATCode

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_VATCode_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_VATCode", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Visibility follows the common pattern, and Blank mode hides the field only when no Guid is
    ''' present.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' Being a nullable Guid, only Nothing counts as empty here.
                            If (TuitionApplicant_VATCode Is Nothing) Then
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
    ''' The editor attribute points at a remission table with a 50-character limit, although the
    ''' value is read from the applicant lookup.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_RemissionDsc As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(RemissionDsc Value)"
            End If

            ' This returns Nothing when no applicant lookup is loaded.
            Return TuitionApplicant_TuitionApplicantLK?.RemissionDsc

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_RemissionDsc_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_RemissionDsc", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This is the standard visibility sequence with a string emptiness test in Blank mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' Nothing and "" both compare equal to "" in VB, so either one hides
                            ' the remission description in Blank mode.
                            If (TuitionApplicant_RemissionDsc = "") Then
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
    ''' The attribute limits this column to a single character.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_RemissionType As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(RemissionType Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.RemissionType

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_RemissionType_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_RemissionType", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Remission type visibility follows the same rules as the other string fields.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' An empty or missing type code hides the field when ViewMode is
                            ' Blank.
                            If (TuitionApplicant_RemissionType = "") Then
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
    ''' The remission amount is a nullable Single. It has its own _Formatted getter for display
    ''' text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property TuitionApplicant_RemissionValue As Single?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' The design-time placeholder is 1, so the formatted and visibility getters have a
                ' non-zero value to work with.
                Return 1.0F
            End If

            ' This yields Nothing when the lookup is missing.
            Return TuitionApplicant_TuitionApplicantLK?.RemissionValue

        End Get

    End Property
    ''' <summary>
    ''' Formatted text comes from user code when it answers True. Otherwise the value is formatted
    ''' with the current culture's number rules. For example, 12.5 shows as "12.5" or "12,5"
    ''' depending on culture, and a Nothing value gives an empty string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
        Get
            Dim strOutput As String = ""
            If (UserGetFormattedValue("TuitionApplicant_RemissionValue", strOutput) = False) Then
                ' String.Format with no format provider uses the current culture, and a Nothing
                ' argument becomes "".
                Return String.Format("{0}", TuitionApplicant_RemissionValue)
            Else
                Return strOutput
            End If
        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_RemissionValue", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This is the standard visibility sequence, but the Blank-mode test compares with zero instead
    ''' of checking for Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' A nullable Single compared with 0 gives Nothing when the value is
                            ' missing, and If treats that as False. So in Blank mode zero hides
                            ' the field, while a missing value goes to the Else branch and shows
                            ' it.
                            If (TuitionApplicant_RemissionValue = 0) Then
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
    ''' The editor attribute names a subsidy table with a 50-character limit.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(SubsidyDsc Value)"
            End If

            ' This returns Nothing if the applicant lookup is not loaded.
            Return TuitionApplicant_TuitionApplicantLK?.SubsidyDsc

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_SubsidyDsc", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Subsidy description visibility uses the standard rules. An empty or missing text hides it in
    ''' Blank mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_SubsidyDsc = "") Then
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
    ''' The attribute limits this column to one character.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_SubsidyType As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(SubsidyType Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.SubsidyType

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_SubsidyType", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This uses the same visibility decision as the other single-character code fields. In Blank
    ''' mode, "" or Nothing hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_SubsidyType = "") Then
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
    ''' The subsidy amount is a nullable Single and is handled like the remission value.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TuitionApplicant_SubsidyValue As Single?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1.0F
            End If

            Return TuitionApplicant_TuitionApplicantLK?.SubsidyValue

        End Get

    End Property
    ''' <summary>
    ''' Display text comes from the user-code formatter if it answers True. Otherwise the value is
    ''' formatted with the current culture, and Nothing becomes "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
        Get
            Dim strOutput As String = ""
            If (UserGetFormattedValue("TuitionApplicant_SubsidyValue", strOutput) = False) Then
                ' Without a format specifier, the default ToString form of the Single is used, so
                ' the number of decimal places is not fixed.
                Return String.Format("{0}", TuitionApplicant_SubsidyValue)
            Else
                Return strOutput
            End If
        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_SubsidyValue", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Blank-mode visibility is based on a zero test, not on emptiness.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' The comparison becomes Nothing when the value is missing, so only an
                            ' exact zero hides the field and a missing subsidy stays visible.
                            If (TuitionApplicant_SubsidyValue = 0) Then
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
    ''' The activity plan description is read from the lookup. The attribute gives a limit of 100
    ''' characters.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ActivityPlanDsc Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanDsc

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This is the standard visibility sequence, hiding an empty or missing plan description in
    ''' Blank mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_ActivityPlanDsc = "") Then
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
    ''' The attribute's table argument is an empty string, unlike the surrounding fields. The column
    ''' and the 30-character limit are still given.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(FirstName Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.FirstName

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_FirstName", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' First name visibility follows the common rules. In Blank mode, Nothing or "" hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_FirstName = "") Then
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
    ''' Like FirstName, this attribute has an empty table argument and a 30-character limit.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(LastName Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.LastName

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_LastName", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Last name visibility follows the common rules, hiding an empty or missing name in Blank
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_LastName = "") Then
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
    ''' A nullable Boolean, so the flag can be True, False or Nothing when no applicant is linked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean?
        Get
            ' The design-time value is False, so the designer has a definite state to show.
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If

            Return TuitionApplicant_TuitionApplicantLK?.BlockAllCommunication

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Only the user-code answer can hide this field. With Notspecified, both view-mode branches
    ''' return True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' In Blank mode the flag is shown even when it is Nothing or False,
                            ' unlike most fields here that hide empty values.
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
    ''' The contact name is read from the lookup, with a 100-character limit recorded in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ContactName Value)"
            End If

            Return TuitionApplicant_TuitionApplicantLK?.VenueContactName

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_VenueContactName", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' This is the standard visibility sequence with a string emptiness test in Blank mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            If (TuitionApplicant_VenueContactName = "") Then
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
    ''' A non-nullable Byte, so a missing lookup must be turned into a concrete value instead of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return 1
            End If

            ' If with two arguments gives the first operand unless it is Nothing. So a missing
            ' applicant lookup yields 0 rather than an error.
            Return If(TuitionApplicant_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
                Return strOutput
            End If
        End Get

    End Property
    ''' <summary>
    ''' Like the communication flag, this field is hidden only by user code. Both view-mode branches
    ''' return True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Blank
                            ' Because the value is never Nothing and defaults to 0, Blank mode
                            ' does not test for emptiness and always shows the field.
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
    ''' This attribute also has an empty table argument, as with the name fields.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TuitionApplicant_DOB As Date?
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return CDate("01-Jan-2000")
            End If

            ' This is Nothing when the lookup is absent or the date is unset, and the formatted
            ' getter below returns empty text in that case.
            Return TuitionApplicant_TuitionApplicantLK?.DOB

        End Get

    End Property
    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim strOutput As String = ""
            If (UserGetFormattedValue("TuitionApplicant_DOB", strOutput) = False) Then
                If (TuitionApplicant_DOB Is Nothing = False) Then
                    ' For example, 1 January 2000 formats as "01-Jan-00" under an English UI
                    ' culture. Other UI languages change the month abbreviation.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_DOB)
                End If
            Else
                Return strOutput
            End If
            ' This is reached only when the hook returned False and the date is Nothing. The
            ' result is then "" unless the hook wrote to strOutput.
            Return strOutput
        End Get

    End Property
    ''' <summary>
    ''' The label uses a user-code override if one exists. Otherwise it uses the DOB language entry
    ''' with "DOB" as fallback text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim strOutput As String = ""
            If (UserGetLabelDsc("TuitionApplicant_DOB", strOutput) = False) Then
                Return XperiosLanguage.GetLanguageString("DOB", "DOB")
            Else
                Return strOutput
            End If
        End Get

    End Property

#End Region

End Class
