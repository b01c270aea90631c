' Exposes read-only fields of the linked academic year and activity rate records on the service
' request view model. Each value is forwarded from the lookup view model returned by
' AcademicYear_AcademicYearLK or ActivityRate_ActivityRateLK. Most fields come as a group: the
' value, a _Label text, a _Visible flag and, for dates and letter codes, a _Formatted display
' string. Each helper first asks a per-field user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) keyed by a "View_Field" string, and uses built-in text, formatting or
' visibility rules only when that hook gives no answer. Nothing is cached here, so every read goes
' back to the lookup or the hooks, and in design mode the value getters return fixed sample values
' without touching a lookup.
Imports Tortenix.Xperios.Core
Imports System.Threading

Partial Public Class ServiceRequestViewModel

#Region " View: AcademicYear  Field: DefaultSessions "
    ''' <summary>
    ''' The attribute arguments name the table and column this value maps to; the other properties
    ''' in the region share the same "AcademicYear_DefaultSessions" key in their hook calls.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            ' The design-mode check comes before the lookup is read, so a designer gets the sample
            ' value 1 even when no academic year is linked.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            ' Returning Nothing from a Byte property yields 0 in Visual Basic, so a missing
            ' academic year and a stored value of 0 look the same to callers.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.DefaultSessions
        End Get
    End Property
    ''' <summary>
    ''' Label text for the field, resolved on every read so a change of user override or language
    ''' takes effect without refreshing the view model.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim result As String = ""
            ' When the hook returns True, result keeps the text it placed there; otherwise the
            ' language lookup runs with key "DefaultSessions" and "Default Sessions" passed as the
            ' default text.
            If Not Me.UserGetLabelDsc("AcademicYear_DefaultSessions", result) Then
                result = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Three-way visibility: the user hook can force Show or Hide, and only when it reports
    ''' Notspecified does the view mode decide.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode switch has only a Case Else, so every mode shows this field; a
                    ' Byte has no empty state that could hide it in read-only mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenSchedule "
    ''' <summary>
    ''' Same lookup pattern as DefaultSessions, on the OpenSchedule column.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            ' Nothing converts to False for a Boolean, so with no academic year linked the flag
            ' reads False rather than signalling that the lookup is absent.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenSchedule
        End Get
    End Property
    ''' <summary>
    ''' The language key is the bare field name "OpenSchedule", not the "AcademicYear_" key used for
    ''' the user hook, so two views sharing a field name share the default translation.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenSchedule", result) Then
                result = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The view mode never hides this flag; only the user hook can, through Hide or an unrecognised
    ''' enum value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenProgression "
    ''' <summary>
    ''' Boolean flag forwarded from the academic year lookup, with the same design-mode and
    ''' missing-lookup behaviour as OpenSchedule.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            ' A missing lookup gives False here as well, the same as a stored False.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenProgression
        End Get
    End Property
    ''' <summary>
    ''' The user override is tried first, then the "OpenProgression" language entry with "Open
    ''' Progression" as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenProgression", result) Then
                result = XperiosLanguage.GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless the user hook answers Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenOrganisationInvoicing "
    ''' <summary>
    ''' Nullable date, so unlike the Byte and Boolean fields above, a missing lookup really yields
    ''' no value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As DateTime?
        Get
            ' The design-mode sample date is 1 January 2000, built from a string at run time.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            ' With the nullable return type, Nothing here is a null date, which the _Formatted and
            ' _Visible properties test for.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenOrganisationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date: a user-supplied formatted value wins; otherwise the date is shown
    ''' as day, short month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", result) Then
                If Me.AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    ' The format uses the UI culture, so 1 January 2000 becomes "01-Jan-00" under
                    ' an English culture; a null date leaves result as "".
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The only field group so far whose default visibility depends on the data as well as the
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' In read-only mode a null date hides the field, so no empty date row
                            ' appears; editable modes always show it so a value can be entered.
                            Return If(Me.AcademicYear_OpenOrganisationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenIndividualInvoicing "
    ''' <summary>
    ''' Nullable date forwarded from the lookup, following the OpenOrganisationInvoicing pattern.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As DateTime?
        Get
            ' Same 1 January 2000 design sample as the other invoicing dates.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenIndividualInvoicing
        End Get
    End Property
    ''' <summary>
    ''' Empty string when the hook gives nothing and the date is null; otherwise the date goes
    ''' through the culture-aware dd-MMM-yy format.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", result) Then
                If Me.AcademicYear_OpenIndividualInvoicing.HasValue Then
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label from the user override, else the "OpenIndividualInvoicing" language entry.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides the field when the date is null; other modes show it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' Reads the value property again, so the lookup is consulted once more
                            ' for this check.
                            Return If(Me.AcademicYear_OpenIndividualInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenOrganisationApplicationInvoicing "
    ''' <summary>
    ''' Nullable date for organisation application invoicing, forwarded from the academic year
    ''' lookup.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            ' A null date when no academic year is linked.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' A user override first; else, for example, 15 March 2024 shows as "15-Mar-24" under an
    ''' English UI culture.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                If Me.AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label resolved through the user hook, then the language string with the spaced English
    ''' default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other invoicing dates: hidden in read-only mode only when there is no date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' Tests Is Nothing on the nullable value, which is true exactly when
                            ' it has no value.
                            Return If(Me.AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: OpenIndividualApplicationInvoicing "
    ''' <summary>
    ''' Nullable date for individual application invoicing, with the shared design sample and
    ''' null-on-missing-lookup behaviour.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim lkvm As LKAcademicYearViewModel = Me.AcademicYear_AcademicYearLK
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.OpenIndividualApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' Formatting is skipped entirely when the user hook returns True; its output is used as given.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                If Me.AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    ' Only reached with HasValue true, so the format call always receives a real
                    ' date.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label for the individual application invoicing date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A read-only form shows this date only when one is set, unless the user hook overrides.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            Return If(Me.AcademicYear_OpenIndividualApplicationInvoicing Is Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " View: AcademicYear  Field: Archive "
    ''' <summary>
    ''' Label for the Archive field, found under the plain "Archive" language key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " LK View: ActivityRate  Field: ActivityRateDsc "
    ''' <summary>
    ''' MaxLength 500 in the attribute sets the column's length limit for this description.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' The design sample is a fixed placeholder string, so layouts can show text in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Dim lkvm As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' A missing activity rate gives a null reference string here.
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.ActivityRateDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ActivityRate_ActivityRateDsc", result) Then
                ' The language key follows the field name, but the default English text is
                ' "Activity Rate" rather than a spaced field name.
                result = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like the date fields, default visibility depends on whether the description has content.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' Visual Basic string comparison treats Nothing as equal to "", so a
                            ' null description from a missing lookup also hides the field in
                            ' read-only mode.
                            Return (Me.ActivityRate_ActivityRateDsc <> "")
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " LK View: ActivityRate  Field: ActivityRateType "
    ''' <summary>
    ''' MaxLength 1: the type is stored as a single-letter code that _Formatted turns into text.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' The design sample "D" appears in the designer, through _Formatted, as "Pupil Billed
            ' Tuition Charge".
            If Bootstrapper.IsDesignMode Then Return "D"
            Dim lkvm As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If (lkvm Is Nothing) Then Return Nothing
            Return lkvm.ActivityRateType
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter type code into fixed English text; these texts do not go through
    ''' XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("ActivityRate_ActivityRateType", result) Then
                ' Each Case returns at once, so result is returned only when the user hook
                ' supplied text; an unknown code or a null value gives "".
                Select Case Me.ActivityRate_ActivityRateType
                    Case "D"
                        Return "Pupil Billed Tuition Charge"
                    Case "G"
                        Return "Group Membership Charge"
                    Case "H"
                        Return "Hire Charge"
                    Case "S"
                        Return "School Billed Tuition Charge"
                    Case "W"
                        Return "School Billed Workshop Charge"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label for the rate type, from the user hook or the "ActivityRateType" language entry.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ActivityRate_ActivityRateType", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Default visibility is the same as for the description: hidden in read-only mode when the
    ''' code is empty or null.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' Tests the raw code, not the formatted text, so an unrecognised
                            ' letter still shows the field, with an empty display value.
                            Return (Me.ActivityRate_ActivityRateType <> "")
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region " LK View: ActivityRate  Field: ActivityRateType, CaseValue: DirectTuitionCharge "
    ''' <summary>
    ''' Visibility for one option of the type field; nothing here ties the key to a code letter, and
    ''' with no user answer the option is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            ' The key is the field key plus the option name, so a user rule can hide single
            ' options without hiding the whole field.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateType, CaseValue: GroupMembershipCharge "
    ''' <summary>
    ''' Option-level visibility for the group membership option, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateType, CaseValue: HireCharge "
    ''' <summary>
    ''' Option-level visibility for the hire option; only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateType, CaseValue: IndirectTuitionCharge "
    ''' <summary>
    ''' Option-level visibility keyed "IndirectTuitionCharge"; by default it does not depend on the
    ''' view mode or the current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateType, CaseValue: Workshop "
    ''' <summary>
    ''' Option-level visibility for the workshop option, following the same three-way hook rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' An unrecognised hook result hides the option, just as it hides whole fields.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis "
    ''' <summary>
    ''' One-letter code for how the rate is charged, forwarded from the activity rate lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' Design sample "H", which _Formatted shows as "Charge per Hour".
            If Bootstrapper.IsDesignMode Then Return "H"
            Dim lkvm As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If (lkvm Is Nothing) Then Return Nothing
            ' A missing lookup gives a null string, which _Formatted maps to "" and _Visible
            ' treats as empty.
            Return lkvm.ActivityRateChargeBasis
        End Get
    End Property
    ''' <summary>
    ''' Maps the charge-basis letter to fixed English text; for example "T" gives "Charge per Term"
    ''' and "Y" gives "Charge per Year/Provision".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", result) Then
                ' Six codes are recognised; any other letter, or null, falls to Case Else and
                ' shows as "".
                Select Case Me.ActivityRate_ActivityRateChargeBasis
                    Case "H"
                        Return "Charge per Hour"
                    Case "M"
                        Return "Monthly"
                    Case "P"
                        Return "Provision"
                    Case "S"
                        Return "Charge per Session"
                    Case "T"
                        Return "Charge per Term"
                    Case "Y"
                        Return "Charge per Year/Provision"
                    Case Else
                        Return ""
                End Select
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label for the charge basis, from the user override or the language entry.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", result) Then
                result = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in read-only mode when no charge basis is set; otherwise follows the user hook.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case PropertyEditorModeEnum.[ReadOnly]
                            ' The Nothing-equals-"" rule of Visual Basic strings makes a missing
                            ' lookup hide the field here too.
                            Return (Me.ActivityRate_ActivityRateChargeBasis <> "")
                        Case Else
                            Return True
                    End Select
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: HourlyRate "
    ''' <summary>
    ''' Visibility of the hourly option of the charge basis, keyed by field plus option name.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: Monthly "
    ''' <summary>
    ''' Monthly option visibility; shown unless the user hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: Provision "
    ''' <summary>
    ''' Provision option visibility, with the shared three-way default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: SessionRate "
    ''' <summary>
    ''' Session option visibility; view mode and data do not affect the default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: TermRate "
    ''' <summary>
    ''' Term option visibility, controlled only by the user hook.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " LK View: ActivityRate  Field: ActivityRateChargeBasis, CaseValue: YearRate "
    ''' <summary>
    ''' Year option visibility, the last charge-basis option handled.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region " LK View: ActivityRate  Field: ActivityPlanType "
    ''' <summary>
    ''' Plan type is forwarded as its raw one-letter code; no display text is derived from it.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' Design sample "C" so the designer has a non-empty code.
            If Bootstrapper.IsDesignMode Then Return "C"
            Dim lkvm As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If (lkvm Is Nothing) Then Return Nothing
            ' A null string when no activity rate is linked, as with the other activity rate
            ' fields.
            Return lkvm.ActivityPlanType
        End Get
    End Property
#End Region

End Class
