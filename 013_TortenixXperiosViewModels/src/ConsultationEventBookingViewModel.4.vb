' Supplies read-only, display-ready values for a consultation event booking screen, drawn from two
' looked-up records: ContactID_ContactLK for school and area fields, and
' TuitionApplicant_TuitionApplicantLK for applicant fields. Each field has a value property plus
' companion _Label and _Visible properties, and some also have a _Formatted property. Label,
' formatted and visibility getters first ask a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility), keyed by the field's property name, and use built-in logic only when
' the hook gives no answer. No state is cached here, so every get re-reads the lookup records and
' re-runs the hooks.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventBookingViewModel

    ''' <summary>
    ''' Calls UserGetLabelDsc with the key "ContactID_CentreArea", and falls back to the language
    ''' string only when that call returns False. When it returns True, whatever the hook left in
    ''' label is returned, even if it is still empty.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ContactID_CentreArea", label) = False Then
                ' The language key is the bare name "CentreArea", not the prefixed property name
                ' the hook uses. "Centre Area" is the default text passed with it.
                label = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins outright. Otherwise the result
    ''' depends on ViewMode: in View mode the field shows only when it has a value, and in any other
    ''' mode it always shows, presumably so an empty field can still be filled in.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Reached only when the hook gives no answer. For example, with Notspecified
                    ' in View mode and a Nothing value, the getter returns False. With the same
                    ' value in any other mode, it returns True.
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return ContactID_CentreArea IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only if the hook returns a value that none of the three Case branches match,
            ' so such a value hides the field.
            Return False

        End Get
    End Property


    ''' <summary>
    ''' In design mode this returns a fixed Guid without touching the contact lookup. Otherwise the
    ''' null-conditional read gives Nothing both when ContactID_ContactLK is Nothing and when its
    ''' TeacherArea is Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            ' Bootstrapper.IsDesignMode is checked first, so the lookup record is never read while
            ' the designer is rendering.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim label = ""
            ' Same hook-then-language fallback as the other labels. The hook key is
            ' "ContactID_TeacherArea", while the language key is "TeacherArea".
            If UserGetLabelDsc("ContactID_TeacherArea", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' In View mode the field is hidden either when no contact record is
                            ' loaded or when that record has no TeacherArea, because both cases
                            ' yield Nothing.
                            Return ContactID_TeacherArea IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Unlike the Guid fields, this is a String: design mode returns literal text, and a missing
    ''' contact record gives Nothing.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' The getter returns the record's value as is; the MaxLength of 100 in the
                ' attribute is not enforced here.
                Return ContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("ContactID_SchoolName", label) = False Then
                label = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' VB string comparison treats Nothing as equal to "", so this hides
                            ' the field both when SchoolName is empty and when no contact record
                            ' is loaded.
                            Return ContactID_SchoolName <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Applicant fields read from TuitionApplicant_TuitionApplicantLK instead of the contact
    ''' lookup. Their visibility therefore depends on whether that second record is present.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TuitionApplicant_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when the applicant lookup is Nothing, which makes the View-mode
                ' visibility check below hide the field.
                Return TuitionApplicant_TuitionApplicantLK?.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Label As String
        Get
            Dim label = ""
            ' The hook key carries the "TuitionApplicant_" prefix, while the language key
            ' "PupilID" does not. Anyone renaming the property must update the hook key but not
            ' the language key.
            If UserGetLabelDsc("TuitionApplicant_PupilID", label) = False Then
                label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' With Notspecified in View mode, the field is hidden when the
                            ' applicant record or its PupilID is Nothing.
                            Return TuitionApplicant_PupilID IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Design mode returns a fixed Guid. At runtime the value is Nothing when either the applicant
    ''' record or its Booker is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TuitionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Booker
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_Booker", label) = False Then
                ' The language key and the default text are both "Booker".
                label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Applies the same View-mode rule as the other nullable Guid fields: a
                            ' Nothing value hides the field when no override applies.
                            Return TuitionApplicant_Booker IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This property is a non-nullable Guid, unlike its nullable siblings. It can therefore never
    ''' return Nothing, and a missing lookup must be mapped to a concrete Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TuitionApplicant_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If() supplies Guid.Empty when the null-conditional read yields Nothing because
                ' TuitionApplicant_TuitionApplicantLK is Nothing.
                Return If(TuitionApplicant_TuitionApplicantLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_ServiceType", label) = False Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so with Notspecified the field shows in
                    ' every mode, including View with no applicant record loaded.
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is also a non-nullable Guid, so a missing applicant record must be coalesced rather
    ''' than passed through as Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TuitionApplicant_VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Guid.Empty when TuitionApplicant_TuitionApplicantLK is Nothing.
                Return If(TuitionApplicant_TuitionApplicantLK?.VenueContactID, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_VenueContactID", label) = False Then
                label = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with ServiceType, View mode does not test the value: with Notspecified
                    ' the field is always shown.
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is a nullable Guid, so a missing applicant record or a missing Debtor passes through as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TuitionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Debtor
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_Debtor", label) = False Then
                label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' In View mode the field is hidden only when Debtor is Nothing. A hook
                            ' returning Hide still overrides this check.
                            Return TuitionApplicant_Debtor IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Design mode returns a fixed Guid. Otherwise the value comes from the applicant record, or is
    ''' Nothing if that record is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TuitionApplicant_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlan
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityPlan", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Applies the same nullable check as Debtor: in View mode a Nothing
                            ' ActivityPlan hides the field.
                            Return TuitionApplicant_ActivityPlan IsNot Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is a non-nullable Date. Design mode returns a fixed parsed date, and at runtime a
    ''' missing value is coalesced rather than returned as Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' When the applicant record is Nothing, If() yields Date.MinValue, which the
                ' visibility getter below treats as no value.
                Return If(TuitionApplicant_TuitionApplicantLK?.ApplicationDateTime, Date.MinValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Asks UserGetFormattedValue first and builds its own text only when the hook returns False,
    ''' in the same way the label getters fall back.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", formatted) = False Then
                ' The pattern dd-MMM-yy gives a two-digit day, an abbreviated month name and a
                ' two-digit year. The month name comes from CurrentUICulture, so it follows the UI
                ' language. A missing record formats Date.MinValue rather than producing an empty
                ' string.
                formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ApplicationDateTime)
            End If
            Return formatted
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", label) = False Then
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' For a Date, Nothing means the default value, which equals
                            ' Date.MinValue. So when the applicant record is missing and the
                            ' coalesced value is Date.MinValue, the field is hidden in View mode.
                            Return TuitionApplicant_ApplicationDateTime <> Nothing
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is a String read from the applicant record. It is Nothing when the record is missing,
    ''' and the MaxLength of 20 in the attribute is not enforced in this getter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ApplicationRef
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationRef", label) = False Then
                label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Because VB compares Nothing equal to "", this hides the field both
                            ' for a missing record and for an empty reference.
                            Return TuitionApplicant_ApplicationRef <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is a one-character status code; the attribute gives MaxLength 1. Design mode returns
    ''' "A", so the designer shows the text that the formatted getter maps from that code.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Status
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter status code into display text unless UserGetFormattedValue supplies its
    ''' own text. For example, "W" becomes "Waiting List" and "Q" becomes "Waiting Schedule".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Formatted As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("TuitionApplicant_Status", formatted) = False Then
                Select Case TuitionApplicant_Status
                    ' In a VB string Select Case, Case Nothing also matches "", so both a missing
                    ' record and an empty code produce an empty string.
                    Case Nothing
                        formatted = ""
                    Case "A"
                        formatted = "Active"
                    Case "C"
                        formatted = "Cancelled Application"
                    Case "D"
                        formatted = "Offer Declined"
                    Case "E"
                        formatted = "Evaluating"
                    Case "L"
                        formatted = "Considering"
                    Case "M"
                        formatted = "Modification Requested"
                    Case "O"
                        formatted = "Offered"
                    Case "Q"
                        formatted = "Waiting Schedule"
                    Case "R"
                        formatted = "Requested Cancellation"
                    Case "T"
                        formatted = "Teacher Accepted"
                    Case "V"
                        formatted = "Validation Required"
                    Case "W"
                        formatted = "Waiting List"
                    Case "Z"
                        formatted = "Progressing"
                    ' Any letter not listed above, such as "B", yields an empty string rather than
                    ' the raw code.
                    Case Else
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Status_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc("TuitionApplicant_Status", label) = False Then
                label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Enums.ViewMode.View
                            ' Nothing compares equal to "", so in View mode the field is hidden
                            ' when the record is missing or the code is empty. An unknown code
                            ' still counts as a value and keeps the field visible.
                            Return TuitionApplicant_Status <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This and the following per-option getters differ from field visibility: they have no
    ''' ViewMode branch, and each is driven only by its own override key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With no override, the option is visible in every mode, whatever the current
                    ' status value is.
                    Return True
            End Select

            ' Reached only when the hook returns a value outside Hide, Show and Notspecified.
            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' The override key is "TuitionApplicant_Status_OfferPlaced". Nothing in this getter links that
    ''' key to a status letter, so any mapping to a code must happen elsewhere.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This getter is keyed "TuitionApplicant_Status_QueuedToSchedule". Like the other option
    ''' getters, it ignores the current status value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This getter is keyed "TuitionApplicant_Status_Waiting". Its Notspecified branch returns True
    ''' just as its siblings' do.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This getter is keyed "TuitionApplicant_Status_Progressing". A Hide from the hook is the only
    ''' way it returns False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' This is a nullable Guid from the applicant record. Design mode returns a fixed Guid, and at
    ''' runtime the value is Nothing when the record or its InterestSource is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.InterestSource
            End If
        End Get
    End Property

End Class
