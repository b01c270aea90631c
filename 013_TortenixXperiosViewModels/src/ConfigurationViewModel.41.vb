' Provides read-only field values for two service-type lookup children of the pupil consent form,
' together with each field's caption, visibility flag and, for a few fields, display text. Each
' value property returns a fixed design-time value when Bootstrapper.IsDesignMode is set.
' Otherwise it reads the field from PupilConsent4ServiceType_ServiceTypeLK or
' PupilConsent5ServiceType_ServiceTypeLK, and returns Nothing when that child is absent. Caption
' properties let UserGetLabelDsc supply the text first and fall back to
' XperiosLanguage.GetLanguageString. Visibility properties let UserCodeCheckVisibility decide
' first and consult ViewMode only when it answers Notspecified; several CreateNew branches then
' hide a field whose value is empty.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel


#Region "ServiceType - Pupil Consent - Children"

#Region "Child LK ServiceType - PupilConsent4ServiceType_ServiceTypeLK"


#Region "Field ID:ServiceTypeID - Requires2ndContact"

    ''' <summary>
    ''' UserCodeCheckVisibility is asked first. Hide gives False and Show gives True. ViewMode
    ''' matters only for Notspecified, and there every branch, including an unlisted mode, ends in
    ''' True. Any other enum value hides the field. No value property is read, so the result never
    ''' depends on the loaded data.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' The key string matches the property-name prefix, so user code can target this one
            ' field by name.
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_Requires2ndContact")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        ' This empty Case Else returns nothing, so a view mode other than the
                        ' three listed leaves the inner Select and reaches the Return True below.
                        Case Else
                    End Select
                    Return True
                ' Any CheckVisibilityEnum value not handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Requires Doctor Details"

    ''' <summary>
    ''' The attribute names the tblServiceType table and the RequiresDoctorDetails column for this
    ''' property.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent4ServiceType_RequiresDoctorDetails As Boolean
        Get
            ' In design mode the child lookup is skipped. Return Nothing in a Boolean property
            ' yields False, so a designer sees an unchecked value.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            ' The child is read once into a local so that the null test and the field read use the
            ' same object.
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' With no loaded child this returns Nothing, which converts to False. Callers cannot
            ' tell a missing lookup from a stored False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.RequiresDoctorDetails
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, the text it left in sLabel is used as is. Otherwise the
    ''' language string keyed RequiresDoctorDetails is fetched, with "Requires Doctor Details"
    ''' passed as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequiresDoctorDetails_Label As String
        Get
            ' sLabel starts as an empty string, so it has a defined value before UserGetLabelDsc
            ' receives it.
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_RequiresDoctorDetails", sLabel) = True Then
                Return sLabel
            End If

            ' This step is reached only when no user label was supplied.
            sLabel = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This follows the same rules as the other always-shown fields: Notspecified shows the field
    ''' in every view mode, and only Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_RequiresDoctorDetails")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Auto Generate Credits"

    ''' <summary>
    ''' The attribute names the AutoGenerateCredits column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent4ServiceType_AutoGenerateCredits As Boolean
        Get
            ' Design mode returns Nothing, which is False for this Boolean.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child gives False, the same result as a stored False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.AutoGenerateCredits
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the AutoGenerateCredits language key is used, with
    ''' "Auto Generate Credits" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_AutoGenerateCredits", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless UserCodeCheckVisibility answers Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AutoGenerateCredits")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Pupil Absent Sessions Emails Trigger"

    ''' <summary>
    ''' This is a Byte-typed field from the AutoGenerateCredits table's sibling column
    ''' PupilAbsentSessionsEmailsTrigger in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than the 0 that Nothing would produce for a Byte.
                Return 1
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' Return Nothing converts to 0 for a Byte. A missing child therefore reads as 0 and
            ' cannot be told apart from a stored 0.
            If oChild Is Nothing Then Return Nothing
            Return oChild.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the PupilAbsentSessionsEmailsTrigger language key is
    ''' used, with its spaced-out default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_PupilAbsentSessionsEmailsTrigger", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This field has no CreateNew emptiness check. A value of 0 still shows, because the Byte
    ''' value is never consulted.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Pupil Absent Sessions Max"

    ''' <summary>
    ''' This is a Byte column PupilAbsentSessionsMax in tblServiceType. It follows the same value
    ''' rules as the trigger field above.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1, so the designer does not display the 0 that Nothing would
                ' give.
                Return 1
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' With no child the result is 0, the Byte conversion of Nothing.
            If oChild Is Nothing Then Return Nothing
            Return oChild.PupilAbsentSessionsMax
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the PupilAbsentSessionsMax language key is used,
    ''' with "Pupil Absent Sessions Max" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_PupilAbsentSessionsMax", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This field is visible in every view mode when user code does not decide; the Byte value is
    ''' not checked.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_PupilAbsentSessionsMax")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Request DOBIf Adult"

    ''' <summary>
    ''' This is the RequestDOBIfAdult Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent4ServiceType_RequestDOBIfAdult As Boolean
        Get
            ' Design mode returns Nothing, which is False for this Boolean.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.RequestDOBIfAdult
        End Get
    End Property

    ''' <summary>
    ''' The default caption passed to GetLanguageString is "Request DOBIf Adult", exactly as
    ''' written.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_RequestDOBIfAdult", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless user code hides it or returns an unhandled
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_RequestDOBIfAdult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Progress Plans Status"

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter status codes that the _Formatted property maps.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "C". As a result, _Formatted shows Confirmed and the
                ' CreateNew visibility test sees a non-empty value.
                Return "C"
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child gives a Nothing string. Both _Formatted and _Visible treat that as
            ' empty.
            If oChild Is Nothing Then Return Nothing
            Return oChild.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' This turns the one-letter status into words. UserGetFormattedValue may supply the text
    ''' first. Otherwise Nothing becomes an empty string, "C" becomes Confirmed, "P" becomes
    ''' Pending, and any other code becomes an empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim s As String = ""
            ' When user code supplies formatted text, it is returned without looking at the stored
            ' status.
            If UserGetFormattedValue("PupilConsent4ServiceType_ProgressPlansStatus", s) = True Then
                Return s
            End If
            ' The Nothing test runs first, so a missing child or null column shows as an empty
            ' string. The Select below reads the property again, repeating the design-mode check
            ' and child lookup.
            If PupilConsent4ServiceType_ProgressPlansStatus Is Nothing Then
                Return ""
            Else
                Select Case PupilConsent4ServiceType_ProgressPlansStatus
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                    ' An unrecognised code displays as empty rather than as the raw letter.
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the ProgressPlansStatus language key is used, with
    ''' "Progress Plans Status" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_ProgressPlansStatus", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' When creating a record, the status field is shown only if it already has a value. Read-only
    ''' and edit modes always show it, and UserCodeCheckVisibility can override every case.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressPlansStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Visual Basic string equality treats Nothing as equal to "". Both a
                            ' missing child and an empty status therefore hide the field in
                            ' CreateNew.
                            If PupilConsent4ServiceType_ProgressPlansStatus = "" Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This controls the Confirmed choice separately, under its own key. There is no ViewMode
    ''' check, so Notspecified always shows it, and only Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressPlansStatus_Confirmed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The stored status does not affect whether the Confirmed choice is offered.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This controls the Pending choice under its own key, with the same rules as the Confirmed
    ''' choice: user code decides, and Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressPlansStatus_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The stored status does not affect whether the Pending choice is offered.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Request Change Info Text"

    ''' <summary>
    ''' This is a free-text column of up to 4000 characters in tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent4ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns non-empty text, so the CreateNew visibility check shows the
                ' field in the designer.
                Return "(RequestChangeInfoText Value)"
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields a Nothing string, which the visibility check treats as empty.
            If oChild Is Nothing Then Return Nothing
            Return oChild.RequestChangeInfoText
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the RequestChangeInfoText language key is used, with
    ''' "Request Change Info Text" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_RequestChangeInfoText", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew, this text is shown only when it is non-empty. Other view modes always show it,
    ''' unless user code decides.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_RequestChangeInfoText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Nothing compares equal to "" here, so a missing child hides the
                            ' field in CreateNew.
                            If PupilConsent4ServiceType_RequestChangeInfoText = "" Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Send Service Request And Change Email"

    ''' <summary>
    ''' This is the SendServiceRequestAndChangeEmail Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property PupilConsent4ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ' Design mode returns Nothing, which becomes False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.SendServiceRequestAndChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the language key matching the column name is used,
    ''' with the spaced-out default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_SendServiceRequestAndChangeEmail", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless UserCodeCheckVisibility answers Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SendServiceRequestAndChangeEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Allow Request Withdrawal"

    ''' <summary>
    ''' This is the AllowRequestWithdrawal Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestWithdrawal As Boolean
        Get
            ' Design mode returns Nothing, which becomes False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False, the same as a stored False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.AllowRequestWithdrawal
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the AllowRequestWithdrawal language key is used,
    ''' with "Allow Request Withdrawal" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_AllowRequestWithdrawal", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Allow Request Modification"

    ''' <summary>
    ''' This is the AllowRequestModification Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestModification As Boolean
        Get
            ' Design mode returns Nothing, which becomes False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.AllowRequestModification
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the AllowRequestModification language key is used,
    ''' with "Allow Request Modification" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestModification_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_AllowRequestModification", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless UserCodeCheckVisibility answers Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_AllowRequestModification")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - SLABased"

    ''' <summary>
    ''' This is the SLABased Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property PupilConsent4ServiceType_SLABased As Boolean
        Get
            ' Design mode returns Nothing, which becomes False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.SLABased
        End Get
    End Property

    Public ReadOnly Property PupilConsent4ServiceType_SLABased_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_SLABased", sLabel) = True Then
                Return sLabel
            End If

            ' The language key and the default text are both "SLABased", so the fallback caption
            ' is unspaced.
            sLabel = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_SLABased")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Area"

    ''' <summary>
    ''' This is a nullable Guid column, so the property can report "no value" instead of forcing a
    ''' default.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property PupilConsent4ServiceType_Area As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed Guid rather than Nothing. The nullable then has a
                ' value, and the CreateNew visibility check shows the field in the designer.
                Return New System.Guid("00000000-0000-0000-0000-000000000000")
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' With no child, Return Nothing gives a Guid? without a value. The same happens when
            ' the child's Area has none.
            If oChild Is Nothing Then Return Nothing
            Return oChild.Area
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the Area language key is used, with "Area" as its
    ''' default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_Area_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_Area", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("Area", "Area")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew, the Area field is shown only when it has a value. Other view modes always show
    ''' it unless user code decides.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Is Nothing on a Guid? tests HasValue, so both a missing child and an
                            ' empty Area hide the field.
                            If PupilConsent4ServiceType_Area Is Nothing Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Invoice From"

    ''' <summary>
    ''' This is a nullable Date column in tblServiceType. An absent value stays Nothing instead of
    ''' becoming a default date.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property PupilConsent4ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives a non-null date, so both the formatter and the CreateNew
                ' visibility check have a value to work with.
                Return CDate("01-Jan-2000")
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields a Date? without a value.
            If oChild Is Nothing Then Return Nothing
            Return oChild.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' The date is formatted as dd-MMM-yy unless UserGetFormattedValue supplies the text first. For
    ''' example, 1 January 2000 under an English UI culture becomes 01-Jan-00. The month
    ''' abbreviation follows CurrentUICulture, and the year keeps only two digits.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim s As String = ""
            ' User-formatted text takes precedence over the built-in date pattern.
            If UserGetFormattedValue("PupilConsent4ServiceType_InvoiceFrom", s) = True Then
                Return s
            End If
            ' A missing date shows as an empty string rather than being passed to String.Format.
            If PupilConsent4ServiceType_InvoiceFrom Is Nothing Then
                Return ""
            Else
                ' The nullable has a value here, so boxing passes its Date to String.Format. The
                ' pattern uses CurrentUICulture rather than CurrentCulture, so the UI language
                ' decides the month names.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilConsent4ServiceType_InvoiceFrom)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the InvoiceFrom language key is used, with "Invoice
    ''' From" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_InvoiceFrom_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_InvoiceFrom", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew, the date is shown only when it is set. Read-only and edit modes always show it
    ''' unless user code decides.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_InvoiceFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Is Nothing on a Date? tests for a missing value, which covers both a
                            ' missing child and an unset date.
                            If PupilConsent4ServiceType_InvoiceFrom Is Nothing Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Progress Activities To New Activity Plan"

    ''' <summary>
    ''' This is the ProgressActivitiesToNewActivityPlan Boolean column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            ' Design mode returns Nothing, which becomes False.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Dim oChild = PupilConsent4ServiceType_ServiceTypeLK
            ' A missing child yields False.
            If oChild Is Nothing Then Return Nothing
            Return oChild.ProgressActivitiesToNewActivityPlan
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the language key matching the column name is used,
    ''' with its spaced-out default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_ProgressActivitiesToNewActivityPlan", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in every view mode unless UserCodeCheckVisibility answers Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_ProgressActivitiesToNewActivityPlan")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Archive"

    ''' <summary>
    ''' The Archive caption uses the same override-then-language-string order, with "Archive" as
    ''' both key and default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_Archive_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent4ServiceType_Archive", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility depends only on UserCodeCheckVisibility and ViewMode. Notspecified shows
    ''' it in every mode, and no value is consulted.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent4ServiceType_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region


#Region "Child LK ServiceType - PupilConsent5ServiceType_ServiceTypeLK"


#Region "Field ID:ServiceTypeID - Service Type"

    ''' <summary>
    ''' This reads from the second lookup child, PupilConsent5ServiceType_ServiceTypeLK, using the
    ''' same design-mode and missing-child rules as the first. MaxLength:=100 is passed on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time text is non-empty, so the CreateNew visibility check shows the
                ' field in the designer.
                Return "(ServiceTypeDsc Value)"
            End If
            Dim oChild = PupilConsent5ServiceType_ServiceTypeLK
            ' A missing child yields a Nothing string, which the visibility check treats as empty.
            If oChild Is Nothing Then Return Nothing
            Return oChild.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent5ServiceType_ServiceTypeDsc", sLabel) = True Then
                Return sLabel
            End If

            ' The language key ServiceTypeDsc differs from its default caption, "Service Type".
            sLabel = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew, the description is shown only when non-empty. Other view modes always show it
    ''' unless user code decides.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ServiceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Nothing equals "" in Visual Basic string comparison, so a missing
                            ' child hides the field in CreateNew.
                            If PupilConsent5ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Service Type Title"

    ''' <summary>
    ''' This is the ServiceTypeTitle column of tblServiceType, limited by the attribute to 100
    ''' characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-empty design-time text keeps the field visible in the designer's CreateNew
                ' view.
                Return "(ServiceTypeTitle Value)"
            End If
            Dim oChild = PupilConsent5ServiceType_ServiceTypeLK
            ' A missing child yields a Nothing string.
            If oChild Is Nothing Then Return Nothing
            Return oChild.ServiceTypeTitle
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the ServiceTypeTitle language key is used, with
    ''' "Service Type Title" as its default text.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeTitle_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent5ServiceType_ServiceTypeTitle", sLabel) = True Then
                Return sLabel
            End If

            sLabel = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew, the title is shown only when non-empty. Read-only and edit modes always show
    ''' it, and user code can override every case.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent5ServiceType_ServiceTypeTitle")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case FORM_VIEW_MODE.CreateNew
                            ' Both a missing child and an empty title hide the field, because
                            ' Nothing compares equal to "".
                            If PupilConsent5ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
                        Case FORM_VIEW_MODE.ReadOnly
                            Return True
                        Case FORM_VIEW_MODE.EditMode
                            Return True
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field ID:ServiceTypeID - Service Type Sub Title"

    ''' <summary>
    ''' This is the ServiceTypeSubTitle column of tblServiceType, limited by the attribute to 100
    ''' characters and read from the second lookup child.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns fixed text instead of reading the child.
                Return "(ServiceTypeSubTitle Value)"
            End If
            Dim oChild = PupilConsent5ServiceType_ServiceTypeLK
            ' With no child, the subtitle is Nothing rather than an empty string.
            If oChild Is Nothing Then Return Nothing
            Return oChild.ServiceTypeSubTitle
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins. Otherwise the ServiceTypeSubTitle language key is used.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeSubTitle_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc("PupilConsent5ServiceType_ServiceTypeSubTitle", sLabel) = True Then
                Return sLabel
            End If

            ' "Service Type Sub Title" is the default text passed with the language key, used by
            ' GetLanguageString when it has no translation to offer.
            sLabel = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
            Return sLabel
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
