' Exposes, read-only, the fields of the applicant record reached through
' TransferedFrom_TuitionApplicantLK, so the application line can show where it was transferred
' from. Most fields come as a group: a value property, a label, sometimes a formatted string, and
' a visibility flag. Value getters return fixed placeholders in design mode; otherwise they read
' through a null-conditional on the lookup. Labels, formatted text and visibility each ask a
' user-code hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall
' back to the built-in rule. Nothing is cached, so every getter recomputes from the current lookup
' and ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region " TransferedFrom_TuitionApplicantLK"

    Public ReadOnly Property TransferedFrom_ServiceType_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix. Hidden and Visible from
            ' the hook decide the result outright. AutoVisibility falls through to this field's
            ' own rule, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Under AutoVisibility this field has no condition, so it shows in every view mode
                ' whatever its value; the mode is read but does not change the result.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Dim mode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    '<AutoVisibilityExpr>

                    Return True
                    '</AutoVisibilityExpr>
                Case Else
                    ' Any CheckVisibilityEnum value not handled above hides the field, so a new
                    ' enum member stays hidden until a case is added here.
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TransferedFrom_VenueContactID As Guid
        Get
            ' In design mode the getter returns a fixed placeholder and never touches the lookup,
            ' so a designer can render the field without a loaded record.
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' The value is read through ?. on the lookup, so no member access happens when
            ' TransferedFrom_TuitionApplicantLK is Nothing.
            Return TransferedFrom_TuitionApplicantLK?.VenueContactID
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VenueContactID_Label As String
        Get
            ' res is passed to UserGetLabelDsc. When that call reports True, res is returned as it
            ' stands after the call. When it reports False, res is replaced from XperiosLanguage.
            Dim res As String = ""
            ' The hook is keyed on the prefixed name "TransferedFrom_VenueContactID", but the
            ' language fallback uses the bare column key "VenueContactID". That bare key lets this
            ' label share its text with the same column shown elsewhere.
            If Me.UserGetLabelDsc("TransferedFrom_VenueContactID", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_VenueContactID_Visible As Boolean
        Get
            ' Same dispatch as the other _Visible getters. Under AutoVisibility this field shows
            ' in every mode, because a Guid has no empty state checked here.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Dim mode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    '<AutoVisibilityExpr>

                    Return True
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TransferedFrom_Debtor As Guid?
        Get
            ' The design-mode placeholder is a fixed Guid rather than Nothing, so the
            ' auto-visibility rule below would show the field in a designer even in View mode.
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' The result is Nothing either when the lookup is missing or when the record has no
            ' Debtor; callers cannot tell the two apart.
            Return TransferedFrom_TuitionApplicantLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Debtor_Label As String
        Get
            Dim res As String = ""
            ' Hook first, then the language string keyed on "Debtor", with "Debtor" as the second
            ' argument.
            If Me.UserGetLabelDsc("TransferedFrom_Debtor", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_Debtor_Visible As Boolean
        Get
            ' Auto rule for a nullable field: in View mode the field hides when it has no value;
            ' in every other mode it shows regardless.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing on a Guid? is true when it has no value. So in View mode a
                        ' missing lookup and an unset Debtor both hide the field.
                        If TransferedFrom_Debtor Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TransferedFrom_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' The result is Nothing when either the lookup or its ActivityPlan is absent.
            ' TransferedFrom_ActivityPlan_Visible relies on that in View mode.
            Return TransferedFrom_TuitionApplicantLK?.ActivityPlan
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityPlan_Label As String
        Get
            Dim res As String = ""
            ' The hook uses the prefixed property name and the fallback uses the bare column key
            ' "ActivityPlan", as with the other labels here.
            If Me.UserGetLabelDsc("TransferedFrom_ActivityPlan", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only View mode checks the value. For example, with ActivityPlan unset,
                        ' View mode returns False and every other mode returns True.
                        If TransferedFrom_ActivityPlan Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime As DateTime
        Get
            ' The design-mode placeholder is a fixed date parsed with CDate, so the formatted and
            ' visibility getters have a real date to work with in a designer.
            If Bootstrapper.IsDesignMode Then : Return CDate("01-Jan-2000") : End If
            ' The lookup's value is returned as a non-nullable DateTime, unlike StartDate below,
            ' which stays Date?.
            Return TransferedFrom_TuitionApplicantLK?.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted As String
        Get
            Dim fmtRes As String = ""
            ' A user-code formatter wins when it reports True. Otherwise the date is formatted
            ' here.
            If Me.UserGetFormattedValue("TransferedFrom_ApplicationDateTime", fmtRes) = False Then
                ' The pattern dd-MMM-yy gives a two-digit day, an abbreviated month name taken
                ' from the current UI culture, and a two-digit year, joined by hyphens. No null
                ' check is needed because the property is a non-nullable DateTime.
                fmtRes = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ApplicationDateTime)
            End If
            Return fmtRes
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label As String
        Get
            Dim res As String = ""
            ' Hook keyed "TransferedFrom_ApplicationDateTime"; the fallback language key is
            ' "ApplicationDateTime".
            If Me.UserGetLabelDsc("TransferedFrom_ApplicationDateTime", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a DateTime, comparing with Nothing compares with the default value
                        ' (DateTime.MinValue). So in View mode only that default date hides the
                        ' field; any real date shows it.
                        If TransferedFrom_ApplicationDateTime = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=20 is carried on the attribute only; this getter does not trim or check the
    ''' length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property TransferedFrom_ApplicationRef As String
        Get
            ' The design-mode placeholder is a non-empty string, so View-mode auto-visibility
            ' shows the field in a designer.
            If Bootstrapper.IsDesignMode Then : Return "(ApplicationRef Value)" : End If
            ' This returns Nothing when the lookup is missing. The visibility rule below treats
            ' that the same as an empty reference.
            Return TransferedFrom_TuitionApplicantLK?.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ApplicationRef_Label As String
        Get
            Dim res As String = ""
            ' Label lookup follows the shared pattern: hook on the prefixed name, language
            ' fallback on "ApplicationRef".
            If Me.UserGetLabelDsc("TransferedFrom_ApplicationRef", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". So in View mode this
                        ' hides the field both when the reference is empty and when there is no
                        ' lookup at all.
                        If TransferedFrom_ApplicationRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_Status As String
        Get
            ' The design-mode status "A" formats as "Active" through
            ' TransferedFrom_Status_Formatted.
            If Bootstrapper.IsDesignMode Then : Return "A" : End If
            ' The status is a single-character code (MaxLength:=1 on the attribute). It is Nothing
            ' when the lookup is missing.
            Return TransferedFrom_TuitionApplicantLK?.Status
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Formatted As String
        Get
            Dim fmtRes As String = ""
            ' A user-code formatter takes priority. Only when it reports False is the code mapped
            ' to text by the Select below.
            If Me.UserGetFormattedValue("TransferedFrom_Status", fmtRes) = False Then
                ' Select Case on a String uses VB equality, so Case Nothing also matches "". For
                ' example, Nothing or "" gives "", "O" gives "Offered", and "Z" gives
                ' "Progressing".
                Select Case TransferedFrom_Status
                    ' This must stay first only for readability; since Case Else also yields "",
                    ' an empty or missing status and an unknown code give the same result.
                    Case Nothing
                        fmtRes = ""
                    ' These descriptions are literal English and are not passed through
                    ' XperiosLanguage, unlike the labels, so they do not change with the UI
                    ' language.
                    Case "A"
                        fmtRes = "Active"
                    Case "C"
                        fmtRes = "Cancelled Application"
                    Case "D"
                        fmtRes = "Offer Declined"
                    Case "E"
                        fmtRes = "Evaluating"
                    Case "M"
                        fmtRes = "Modification Requested"
                    Case "O"
                        fmtRes = "Offered"
                    Case "Q"
                        fmtRes = "Waiting Schedule"
                    Case "R"
                        fmtRes = "Requested Cancellation"
                    Case "V"
                        fmtRes = "Validation Required"
                    Case "W"
                        fmtRes = "Waiting List"
                    Case "Z"
                        fmtRes = "Progressing"
                    ' Any code outside the eleven listed gives an empty string rather than echoing
                    ' the raw code.
                    Case Else
                        fmtRes = ""
                End Select
            End If
            Return fmtRes
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Label As String
        Get
            Dim res As String = ""
            ' Hook keyed "TransferedFrom_Status"; language fallback keyed "Status".
            If Me.UserGetLabelDsc("TransferedFrom_Status", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with ApplicationRef, "" matches Nothing here. So in View mode a
                        ' status of Nothing, whether from a missing lookup or an unset code, hides
                        ' the field.
                        If TransferedFrom_Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' This and the Status_*_Visible getters after it never read TransferedFrom_Status. Each asks
    ''' UserCodeCheckVisibility under its own key and, under AutoVisibility, always returns True, so
    ''' only user code can hide one.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_Cancelled": visible unless the hook returns Hidden or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_OfferDeclined"; AutoVisibility shows it unconditionally.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_Evaluating"; same fixed rule as the other status flags.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_ModificationRequested"; AutoVisibility always shows it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The key here is "TransferedFrom_Status_OfferPlaced". The hook must be given that exact
    ''' string for any override to apply.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The key is "TransferedFrom_Status_QueuedToSchedule"; under AutoVisibility it is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_QueuedToSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_RequestedCancellation"; no dependence on the current status
    ''' value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_ValidationRequired"; shown under AutoVisibility.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The key is "TransferedFrom_Status_Waiting"; any override must use that exact string.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Key "TransferedFrom_Status_Progressing"; this is the last status flag and follows the same
    ''' fixed rule.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Status_Progressing_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TransferedFrom_InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' This returns Nothing when the lookup or its InterestSource is absent. The View-mode
            ' visibility rule below hides the field in that case.
            Return TransferedFrom_TuitionApplicantLK?.InterestSource
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_InterestSource_Label As String
        Get
            Dim res As String = ""
            ' Shared label pattern; the fallback language key is "InterestSource".
            If Me.UserGetLabelDsc("TransferedFrom_InterestSource", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a Guid? with no value hides the field; in other modes it
                        ' shows regardless.
                        If TransferedFrom_InterestSource Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TransferedFrom_StartDate As Date?
        Get
            ' The design-mode placeholder is a fixed date, so the formatted getter produces text
            ' in a designer.
            If Bootstrapper.IsDesignMode Then : Return CDate("01-Jan-2000") : End If
            ' StartDate stays Date?, so a missing lookup or an unset start date both come back as
            ' Nothing.
            Return TransferedFrom_TuitionApplicantLK?.StartDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
        Get
            Dim fmtRes As String = ""
            If Me.UserGetFormattedValue("TransferedFrom_StartDate", fmtRes) = False Then
                ' The Nothing check keeps fmtRes at "" when there is no start date, instead of
                ' formatting an empty value.
                If TransferedFrom_StartDate IsNot Nothing Then
                    ' A Date? that has a value is boxed as its underlying Date, so the dd-MMM-yy
                    ' pattern applies just as it does for ApplicationDateTime.
                    fmtRes = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_StartDate)
                End If
            End If
            Return fmtRes
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_StartDate_Label As String
        Get
            Dim res As String = ""
            ' The hook uses the prefixed name; the fallback language key is "StartDate".
            If Me.UserGetLabelDsc("TransferedFrom_StartDate", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the field is hidden when StartDate has no value; in other
                        ' modes it is always shown.
                        If TransferedFrom_StartDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1000 is declared on the attribute only; the getter returns whatever the lookup
    ''' holds.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then : Return "(Notes Value)" : End If
            ' Notes is Nothing when the lookup is missing; the visibility rule treats that the
            ' same as "".
            Return TransferedFrom_TuitionApplicantLK?.Notes
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Notes_Label As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_Notes", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    '<AutoVisibilityExpr>
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' "" matches both empty and Nothing notes, so in View mode a record with
                        ' no notes, or no record, hides the field.
                        If TransferedFrom_Notes = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TransferedFrom_HireRequired As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then : Return False : End If
            ' The lookup's HireRequired is returned as a non-nullable Boolean.
            Return TransferedFrom_TuitionApplicantLK?.HireRequired
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_HireRequired_Label As String
        Get
            Dim res As String = ""
            If Me.UserGetLabelDsc("TransferedFrom_HireRequired", res) = False Then
                'Not comming from the model
                res = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return res
        End Get
    End Property




    Public ReadOnly Property TransferedFrom_HireRequired_Visible As Boolean
        Get
            ' The auto rule has no condition, so HireRequired shows in every mode, whether it is
            ' True or False.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisibility
                    Dim mode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    '<AutoVisibilityExpr>

                    Return True
                    '</AutoVisibilityExpr>
                Case Else
                    Return False
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TransferedFrom_HireID As Guid?
        Get
            ' Design-mode placeholder Guid, as with the other Guid fields in this region.
            If Bootstrapper.IsDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000") : End If
            ' This is Nothing when the lookup is missing or no HireID is set on the record.
            Return TransferedFrom_TuitionApplicantLK?.HireID
        End Get
    End Property
#End Region

End Class
