' Exposes read-only display data for an earlier tuition-applicant record reached through
' ProgressedFrom_TuitionApplicantLK, with no state of its own; every getter recomputes on each
' read. Each field has a value getter that reads the linked record through a null-conditional, or
' returns a fixed sample value when Bootstrapper.IsDesignMode is set. A Label getter lets the base
' class supply a user label first and falls back to a language lookup. A Visible getter lets the
' base class force the field on or off and, under SystemControl, applies a rule built from
' ViewMode and whether the value is empty. Date and status fields also get Formatted getters, and
' each status value has its own visibility flag driven only by the base class.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Specific Query Fields"

    ''' <summary>
    ''' Label getters share one shape: myReturn starts empty and is handed to UserGetLabelDsc under
    ''' the "ProgressedFrom_…" key. When that call reports True, whatever it left in myReturn is
    ''' returned. Otherwise XperiosLanguage supplies the text under the bare field key, with the
    ''' English default as fallback; here that is key "ServiceType" and default "Service Type".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceType_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_ServiceType", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Visible getters map the base result case by case: InvisibleForced gives False, VisibleForced
    ''' gives True, SystemControl defers to the view-mode rule, and any other value gives False. For
    ''' this field both ViewMode branches yield True, so SystemControl always shows it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ServiceType_Visible As Boolean
        Get
            Dim myReturn As Boolean
            ' The key passed here is the same "ProgressedFrom_…" name the Label getter uses, so
            ' one configuration entry governs both the caption and the visibility of a field.
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_ServiceType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            myReturn = True
                    End Select
                ' Reached for any CheckVisibilityEnum value other than the three handled above,
                ' which hides the field by default.
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property ProgressedFrom_VenueContactID As Guid
        Get
            ' The null-conditional yields Nothing when the linked record is absent. Because the
            ' return type is a non-nullable Guid, VB turns that Nothing into the Guid default
            ' rather than passing a null to the binding.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.VenueContactID
            Else
                ' In design mode the linked record is never read, so the designer can render the
                ' field without loading data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same fallback as the other labels: key "ProgressedFrom_VenueContactID" first, then language
    ''' key "VenueContactID" with default "Venue Contact ID".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VenueContactID_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_VenueContactID", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Like ServiceType, this flag never inspects the value: under SystemControl both ViewMode
    ''' branches return True, so the field shows even when the linked record is missing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VenueContactID_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_VenueContactID")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            myReturn = True
                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property ProgressedFrom_Debtor As Guid?
        Get
            ' Debtor is a nullable Guid, so a missing linked record and a null column both surface
            ' as Nothing, and the Visible getter relies on that.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.Debtor
            Else
                ' The design-mode value is never Nothing, so ProgressedFrom_Debtor_Visible shows
                ' the field in the designer under SystemControl.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_Debtor", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Under SystemControl the value only matters outside QuickInsert: in QuickInsert mode the
    ''' field is always shown, even when empty.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Debtor")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' The value getter runs again here, so the result tracks the current
                            ' linked record on every read. Nothing, from either a null column or
                            ' no linked record, hides the field.
                            If ProgressedFrom_Debtor Is Nothing Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property ProgressedFrom_ActivityPlan As Guid?
        Get
            ' Behaves like ProgressedFrom_Debtor: a nullable Guid that is Nothing when the linked
            ' record or its ActivityPlan column is absent.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.ActivityPlan
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ActivityPlan_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_ActivityPlan", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Debtor flag: forced states win, QuickInsert always shows, and otherwise the
    ''' field shows only when ProgressedFrom_ActivityPlan has a value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlan_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_ActivityPlan")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' `Is Nothing` works here because the value is a nullable Guid. A
                            ' non-nullable type would need the `= Nothing` form used by the date
                            ' check below.
                            If ProgressedFrom_ActivityPlan Is Nothing Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime As Date
        Get
            ' The return type is a non-nullable Date. When the linked record is absent the
            ' null-conditional's Nothing becomes the Date default, which the Visible getter treats
            ' as empty.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.ApplicationDateTime
            Else
                ' A string literal returned from a Date property relies on VB's implicit
                ' string-to-Date conversion. It is evaluated only in design mode.
                Return "01-Jan-2000"
            End If

        End Get
    End Property

    ''' <summary>
    ''' The base class gets the first chance to format the value under key
    ''' "ProgressedFrom_ApplicationDateTime". Otherwise the value is formatted with the "dd-MMM-yy"
    ''' pattern: two-digit day, the culture's abbreviated month name and two-digit year, joined by
    ''' hyphens.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Formatted() As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetFormattedValue("ProgressedFrom_ApplicationDateTime", myReturn) Then
                ' The month abbreviation comes from the thread's CurrentUICulture, not
                ' CurrentCulture, so it follows the display language. No empty check is made
                ' before formatting.
                myReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.ProgressedFrom_ApplicationDateTime)
            End If

            Return myReturn
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_ApplicationDateTime", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Hiding depends on the value only outside QuickInsert. QuickInsert mode always shows the
    ''' field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationDateTime_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_ApplicationDateTime")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' Date is a value type, so `= Nothing` compares against the Date
                            ' default. That default is exactly what
                            ' ProgressedFrom_ApplicationDateTime returns when the linked record is
                            ' missing, so such a record hides the field.
                            If Me.ProgressedFrom_ApplicationDateTime = Nothing Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "ApplicationRef", maxLength:= 20)>
    Public ReadOnly Property ProgressedFrom_ApplicationRef As String
        Get
            ' maxLength in the attribute is editor metadata for the column. The getter itself
            ' neither trims nor checks length, and returns Nothing when the linked record is
            ' absent.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.ApplicationRef
            Else
                ' Design-mode sample text, returned without touching the linked record.
                Return "(ApplicationRef Value)"
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ApplicationRef_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_ApplicationRef", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Same forced-state mapping as the other flags. Under SystemControl, QuickInsert always shows
    ''' the field, and other modes show it only when the reference has text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ApplicationRef_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_ApplicationRef")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' VB's string `=` treats Nothing and "" as equal, so a null reference,
                            ' an absent linked record and an empty string all hide the field.
                            If Me.ProgressedFrom_ApplicationRef = "" Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Status", maxLength:=1)>
    Public ReadOnly Property ProgressedFrom_Status As String
        Get
            ' Status is a one-character code, as the maxLength of 1 in the attribute marks. It is
            ' Nothing when the linked record is missing.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.Status
            Else
                ' Design-mode code, so the designer shows a populated status.
                Return "A"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Formatted text comes from UserGetFormattedValue when the base class supplies it under
    ''' "ProgressedFrom_Status". Otherwise the code is matched against
    ''' PupilTuitionApplicantStatusEnum members.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Formatted() As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetFormattedValue("ProgressedFrom_Status", myReturn) Then
                ' Select Case tests the members in order and takes the first match. The English
                ' texts are fixed here rather than looked up through XperiosLanguage. Some do not
                ' echo the member name: ActionRequired shows "Active", OfferPlaced shows
                ' "Offered", QueuedToSchedule shows "Waiting Schedule". Search by member, not by
                ' text, when changing them.
                Select Case Me.ProgressedFrom_Status
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.ActionRequired
                        myReturn = "Active"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.CancelledApplication
                        myReturn = "Cancelled Application"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.OfferDeclined
                        myReturn = "Offer Declined"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.Evaluating
                        myReturn = "Evaluating"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.ModificationRequested
                        myReturn = "Modification Requested"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.OfferPlaced
                        myReturn = "Offered"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.QueuedToSchedule
                        myReturn = "Waiting Schedule"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.RequestedCancellation
                        myReturn = "Requested Cancellation"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.ValidationRequired
                        myReturn = "Validation Required"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.WaitingList
                        myReturn = "Waiting List"
                    Case Is = TortenixCoreEnums.PupilTuitionApplicantStatusEnum.Progressing
                        myReturn = "Progressing"
                    ' Any code that matches no listed member, including Nothing from a missing
                    ' linked record, formats as an empty string.
                    Case Else
                        myReturn = ""
                End Select
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Label for the status field, with language key "Status" and the same text as default.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_Status", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The field-level status flag hides the field outside QuickInsert when the code is null or
    ''' empty. It is independent of the per-status flags that follow.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' As with ApplicationRef, string `=` makes a Nothing status equal to
                            ' "", so a missing linked record hides the field.
                            If Me.ProgressedFrom_Status = "" Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Per-status flags consult only UserCodeCheckVisibility for their own key. SystemControl
    ''' yields True with no ViewMode or value check, so these flags do not depend on the current
    ''' status. The key suffix "Active" corresponds to the ActionRequired member, whose formatted
    ''' text is "Active".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Active_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_Active")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is "Cancelled", while the matching enum member is CancelledApplication.
    ''' Configuration must use the key exactly as written here.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Cancelled_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_Cancelled")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Only a forced state or an unrecognised result hides this flag. SystemControl always shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Same three-way mapping as the other per-status flags, keyed on
    ''' "ProgressedFrom_Status_Evaluating".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Keyed on "ProgressedFrom_Status_ModificationRequested". It is shown by default under
    ''' SystemControl.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The key uses OfferPlaced, the enum member name, although the formatted text for that status
    ''' reads "Offered".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferPlaced_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_OfferPlaced")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The key uses QueuedToSchedule, the member name, although that status formats as "Waiting
    ''' Schedule".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_QueuedToSchedule_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_QueuedToSchedule")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Keyed on "ProgressedFrom_Status_RequestedCancellation". Unlike the field flag, it ignores
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Keyed on "ProgressedFrom_Status_ValidationRequired". SystemControl yields True.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The key suffix is "Waiting", not WaitingList, the enum member name.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' The last per-status flag, keyed on "ProgressedFrom_Status_Progressing". It follows the same
    ''' mapping as the others.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Progressing_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Status_Progressing")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    myReturn = True
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property ProgressedFrom_InterestSource As Guid?
        Get
            ' A nullable Guid read from the linked record. It is Nothing when the record or its
            ' InterestSource column is missing.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.InterestSource
            Else
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InterestSource_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_InterestSource", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Debtor and ActivityPlan: forced states win, QuickInsert always shows, and
    ''' otherwise the field shows only when ProgressedFrom_InterestSource has a value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_InterestSource_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_InterestSource")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            If ProgressedFrom_InterestSource Is Nothing Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property ProgressedFrom_StartDate As Date?
        Get
            ' StartDate is a nullable Date, so a missing linked record or a null column gives
            ' Nothing rather than a default date.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.StartDate
            Else
                ' Design mode converts this literal to the nullable Date through VB's implicit
                ' string conversion.
                Return "01-Jan-2000"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Base formatting wins when UserGetFormattedValue reports True under
    ''' "ProgressedFrom_StartDate". Otherwise a value is formatted with the same "dd-MMM-yy" pattern
    ''' and UI culture as ApplicationDateTime, and a missing value leaves the empty string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Formatted() As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetFormattedValue("ProgressedFrom_StartDate", myReturn) Then
                ' `Not x Is Nothing` parses as Not (x Is Nothing), because Is binds tighter than
                ' Not. Formatting therefore runs only when a start date exists, and String.Format
                ' is never handed Nothing.
                If Not Me.ProgressedFrom_StartDate Is Nothing Then
                    myReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture(), "{0:dd-MMM-yy}", Me.ProgressedFrom_StartDate)
                End If
            End If

            Return myReturn
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_StartDate", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Outside QuickInsert the field is hidden whenever ProgressedFrom_StartDate is Nothing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_StartDate_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_StartDate")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            If ProgressedFrom_StartDate Is Nothing Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Notes", maxLength:= 1000)>
    Public ReadOnly Property ProgressedFrom_Notes As String
        Get
            If Not Bootstrapper.IsDesignMode Then
                ' maxLength 1000 is editor metadata only. The getter returns the linked record's
                ' text as is, or Nothing without a linked record.
                Return Me.ProgressedFrom_TuitionApplicantLK?.Notes
            Else
                Return "(Notes Value)"
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Notes_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_Notes", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Visibility under SystemControl: QuickInsert always shows the notes, and other modes show
    ''' them only when there is text.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_Notes")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            ' Null and empty notes both count as empty under VB string `=`, so
                            ' either hides the field.
                            If Me.ProgressedFrom_Notes = "" Then
                                myReturn = False
                            Else
                                myReturn = True
                            End If

                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property ProgressedFrom_HireRequired As Boolean
        Get
            ' HireRequired is a non-nullable Boolean, so a missing linked record's Nothing becomes
            ' False. That is indistinguishable from a stored False.
            If Not Bootstrapper.IsDesignMode Then
                Return Me.ProgressedFrom_TuitionApplicantLK?.HireRequired
            Else
                Return False
            End If

        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_HireRequired_Label As String
        Get
            Dim myReturn As String = ""

            If Not MyBase.UserGetLabelDsc("ProgressedFrom_HireRequired", myReturn) Then
                myReturn = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If

            Return myReturn
        End Get
    End Property

    ''' <summary>
    ''' Like ServiceType and VenueContactID, the value is never checked: under SystemControl both
    ''' ViewMode branches return True, so a False or absent hire flag is still shown.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_HireRequired_Visible As Boolean
        Get
            Dim myReturn As Boolean
            Select Case MyBase.UserCodeCheckVisibility("ProgressedFrom_HireRequired")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.InvisibleForced
                    myReturn = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.VisibleForced
                    myReturn = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.SystemControl
                    Select Case Me.ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.QuickInsert
                            myReturn = True
                        Case Else
                            myReturn = True
                    End Select
                Case Else
                    myReturn = False
            End Select

            Return myReturn
        End Get
    End Property

#End Region

End Class
