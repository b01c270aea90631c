' Exposes read-only values from two related lookup objects, HireID_HireLK and
' TuitionApplicant_TuitionApplicantLK, for display. Each value comes with a label, a visibility
' flag and, for dates and the status code, a display string. Each value getter returns a fixed
' value in design mode; otherwise it reads the lookup through ?., so an absent lookup gives
' Nothing. Labels, formatted text and visibility each ask a per-field user hook first, keyed by a
' string matching the property name, and use built-in rules only when the hook declines. No state
' is kept here, so every getter recomputes on each read and values track whatever the lookups hold
' at that moment.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.EditAction

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the service type description is shown, using the same three-level rule as
    ''' the other _Visible properties: user hook first, then view mode, then the value itself.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeDsc_Visible As Boolean
        Get
            ' The hook's answer wins outright: Hide gives False and Show gives True. Only
            ' Notspecified falls through to the view-mode rule, and any other enum value hides the
            ' field.
            Select Case UserCodeCheckVisibility("HireID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' VB's = treats Nothing as equal to "", so in Details view a description
                        ' that is Nothing or empty hides the field. For example, Nothing or ""
                        ' gives False and "X" gives True. Every other view mode shows the field
                        ' whatever its value.
                        Case TortenixCoreEnums.EditMode.Details : If HireID_ServiceTypeDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This property is tagged with tblServiceType rather than tblHire, yet it still reads its
    ''' value through HireID_HireLK like the other HireID_ properties.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property HireID_ServiceTypeCategory As Byte
        Get
            ' In design mode this returns 1 before HireID_HireLK is touched, so the getter works
            ' with no lookup loaded.
            If Bootstrapper.IsDesignMode Then Return 1
            Return HireID_HireLK?.ServiceTypeCategory
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for the category field; every _Label property in this class follows the
    ''' same two-step lookup.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceTypeCategory_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc gets the first say; when it returns True, the text it left in sLabel
            ' is returned unchanged. When it returns False, the language table is asked for
            ' "ServiceTypeCategory" with the English text as its default. The hook key keeps the
            ' HireID_ prefix but the language key drops it, so fields sharing a column name share
            ' one translation.
            If Not UserGetLabelDsc("HireID_ServiceTypeCategory", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceTypeCategory_Visible As Boolean
        Get
            ' The inner Select has only Case Else, so when the hook says Notspecified the category
            ' is shown in every view mode. Unlike the nullable fields, there is no Details-mode
            ' emptiness test.
            Select Case UserCodeCheckVisibility("HireID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ProgressedTo is a nullable Guid, so it can be Nothing either because the hire lookup is
    ''' absent or because the column has no value.
    ''' </summary>
    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property HireID_ProgressedTo As Guid?
        Get
            ' Design mode returns a fixed parsed Guid here instead of reading HireID_HireLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return HireID_HireLK?.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedTo_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedTo", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Is Nothing tests the Guid? itself. In Details view the field is
                        ' therefore hidden both when HireID_HireLK is Nothing and when
                        ' ProgressedTo has no value.
                        Case TortenixCoreEnums.EditMode.Details : If HireID_ProgressedTo Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property HireID_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The same ?. read as ProgressedTo: Nothing when HireID_HireLK is Nothing, otherwise
            ' the lookup's ProgressedFrom.
            Return HireID_HireLK?.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedFrom_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedFrom", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Details view hides an empty ProgressedFrom, mirroring the ProgressedTo
                        ' rule above.
                        Case TortenixCoreEnums.EditMode.Details : If HireID_ProgressedFrom Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property HireID_ProgressedNotification As Date?
        Get
            ' The design-mode date is produced by CDate from a fixed string rather than read from
            ' the lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return HireID_HireLK?.ProgressedNotification
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the notification date; the hook may supply the whole string and
    ''' bypass the built-in formatting.
    ''' </summary>
    Public ReadOnly Property HireID_ProgressedNotification_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("HireID_ProgressedNotification", sFormatted) Then
                ' The HasValue guard leaves sFormatted as "" when there is no date, so a missing
                ' notification shows as blank text rather than being formatted.
                If HireID_ProgressedNotification.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year joined by hyphens. The month abbreviation follows
                    ' CurrentUICulture, so the same date renders differently under different UI
                    ' languages, and the century is dropped.
                    sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ProgressedNotification)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedNotification_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("HireID_ProgressedNotification", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property HireID_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Details view the field is hidden when HireID_ProgressedNotification
                        ' is Nothing, which covers both an absent lookup and an empty date.
                        Case TortenixCoreEnums.EditMode.Details : If HireID_ProgressedNotification Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits this code to one character, which matches the single-letter cases
    ''' decoded in HireID_TuitionStatus_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property HireID_TuitionStatus As String
        Get
            ' Design mode returns "A", which the formatter below shows as "Active".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return HireID_HireLK?.TuitionStatus
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Formatted As String
        Get
            ' The user hook may replace the whole decoded text; the letter table below runs only
            ' when UserGetFormattedValue returns False.
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("HireID_TuitionStatus", sFormatted) Then
                ' A Nothing status is caught here and shown as blank before the Select runs.
                If HireID_TuitionStatus Is Nothing Then
                    sFormatted = ""
                Else
                    ' Each known letter maps to fixed English text that is not passed through
                    ' XperiosLanguage, unlike the labels. For example, "O" gives "Offered", while
                    ' an unlisted letter such as "X" falls to Case Else and gives "".
                    Select Case HireID_TuitionStatus
                        Case "A" : sFormatted = "Active"
                        Case "C" : sFormatted = "Cancelled Application"
                        Case "D" : sFormatted = "Offer Declined"
                        Case "E" : sFormatted = "Evaluating"
                        Case "L" : sFormatted = "Considering"
                        Case "M" : sFormatted = "Modification Requested"
                        Case "O" : sFormatted = "Offered"
                        Case "R" : sFormatted = "RequestedCancellation"
                        Case "V" : sFormatted = "Validation Required"
                        Case "W" : sFormatted = "Waiting List"
                        Case Else : sFormatted = ""
                    End Select
                End If
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("HireID_TuitionStatus", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Because VB's = treats Nothing as "", Details view hides the status both
                        ' when it is Nothing and when it is an empty string.
                        Case TortenixCoreEnums.EditMode.Details : If HireID_TuitionStatus = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each of these per-status flags asks only the user hook, under a key made from the field name
    ''' plus a status suffix. None of them looks at ViewMode or at the current status value, so with
    ''' no hook setting every one of them is True.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The flags are independent of one another: hiding "Cancelled" through the hook has no effect
    ''' on the other status flags or on HireID_TuitionStatus_Visible.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is the joined form "ModificationRequested", not the spaced display text used
    ''' for "M".
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key suffix here is "Waiting", not the longer "Waiting List" text used for "W", so a hook
    ''' must use this exact key.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' From here on, values come from TuitionApplicant_TuitionApplicantLK rather than the hire
    ''' lookup, with the same ?. read and design-mode short-circuit.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TuitionApplicant_PupilID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid without reading
            ' TuitionApplicant_TuitionApplicantLK.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_PupilID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Details view the pupil field is hidden when the Guid? is Nothing,
                        ' which covers both an absent applicant lookup and an empty column.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_PupilID Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TuitionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Booker
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Booker", sLabel) Then
                ' The language key and the English default are the same word here, so without a
                ' translation entry the label reads "Booker".
                sLabel = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Follows the same Details-mode rule as PupilID: a Nothing Booker hides
                        ' the field.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_Booker Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is declared as a non-nullable Guid, so there is no Nothing state for the
    ''' visibility rule to test.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TuitionApplicant_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ServiceType", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' With only Case Else, the service type is shown in every view mode
                        ' whenever the hook says Notspecified.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TuitionApplicant_VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' VenueContactID is also a non-nullable Guid, read through the same ?. chain as the
            ' other applicant fields.
            Return TuitionApplicant_TuitionApplicantLK?.VenueContactID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_VenueContactID", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' As with ServiceType, there is no Details-mode test, so the venue contact
                        ' is shown in every view mode whenever the hook says Notspecified.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TuitionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Debtor", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Details view hides an empty Debtor, following the same rule as the other
                        ' nullable applicant Guids.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_Debtor Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TuitionApplicant_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ActivityPlan is nullable, so it can be Nothing either because the applicant lookup
            ' is absent or because the column is empty.
            Return TuitionApplicant_TuitionApplicantLK?.ActivityPlan
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlan", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Details view the field is hidden when ActivityPlan is Nothing.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_ActivityPlan Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ApplicationDateTime is a non-nullable Date, so its formatter and visibility rule compare
    ''' against Date's default value instead of testing for Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TuitionApplicant_TuitionApplicantLK?.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim sFormatted As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", sFormatted) Then
                ' With no HasValue guard, a Date is always formatted, using the same dd-MMM-yy
                ' pattern and UI culture as the notification date.
                sFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ApplicationDateTime)
            End If
            Return sFormatted
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For a Date, = Nothing compares with the type's default value (midnight
                        ' on day one of year one). In Details view the field is hidden only when
                        ' the value equals that default.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_ApplicationDateTime = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_ApplicationRef As String
        Get
            ' Design mode returns a fixed sample string that fits within the 20-character
            ' MaxLength given on the attribute.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Return TuitionApplicant_TuitionApplicantLK?.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ApplicationRef", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The = "" test hides the reference in Details view when it is Nothing or
                        ' empty; any other text, even a single space, keeps the field visible.
                        Case TortenixCoreEnums.EditMode.Details : If TuitionApplicant_ApplicationRef = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
