' Presents the service type linked to a study as read-only, display-ready fields: each column of
' the ServiceType_ServiceTypeLK lookup record gets a value property, a _Label property and, for
' most, a _Visible property, with _Formatted text for StartDateOption and InvoiceFrequency. Value
' getters return a fixed sample in designer mode, otherwise read the lookup record afresh on each
' get and fall back to the type's default when no record is linked. Labels ask UserGetLabelDsc for
' a per-user override first, then XperiosLanguage for a translated string with an English
' fallback. Visibility asks UserCodeCheckVisibility first; only a Notspecified answer hands the
' decision to the card's ViewMode and, for some fields, to whether the value is empty.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class StudyViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "ServiceType fields"

#Region "ServiceType.SendTransferEmail"

    ''' <summary>
    ''' Label key is NameOf the value property, so renaming the property keeps the key in step.
    ''' UserGetLabelDsc receives the key and DefaultLabel; when it returns True, DefaultLabel as it
    ''' stands after the call is the label. Otherwise the language string keyed "SendTransferEmail"
    ''' is used, and the second argument is the English text used as the fallback for that key.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            ' Passed to UserGetLabelDsc and returned only on the True branch; on False it is
            ' ignored.
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendTransferEmail), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Three-step rule shared by the _Visible getters here: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright; Notspecified falls through to a ViewMode check; any
    ''' other enum value hides the field. For this flag the ViewMode check yields True in View mode
    ''' and in every other mode alike, so Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendTransferEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Catches any enum value beyond Hide, Show and Notspecified, so an unrecognised
                ' answer hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.SendNextLessonEmail"

    ''' <summary>Send Next Lesson Email</summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            ' In a Boolean property Return Nothing gives False, so in the designer the flag reads
            ' as unticked and the lookup is never touched.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' Fetched on every get with no copy kept in this property, so the value follows
            ' whatever record ServiceType_ServiceTypeLK returns at the moment of the read.
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' With no linked service type this yields False, so callers cannot tell a missing
                ' lookup record from a stored False.
                Return Nothing
            Else
                Return LKCurrentRecord.SendNextLessonEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same override-then-translation lookup as the other labels, keyed by
    ''' NameOf(ServiceType_SendNextLessonEmail) and the language key "SendNextLessonEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendNextLessonEmail), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            ' Only an explicit Hide, or an unrecognised enum value, hides this flag; Notspecified
            ' shows it whatever the ViewMode.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendNextLessonEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.SendWithdrawalAndTransferToTeacherEmail"

    ''' <summary>Send Withdrawal And Transfer To Teacher Email</summary>
    ''' <remarks>
    ''' Specifies if the withdrawal and transfer to teacher emails should be sent.
    ''' </remarks>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            ' Designer mode gives False through Nothing-to-Boolean conversion, matching the other
            ' email flags.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' A missing lookup record reads as False, the same as a service type that has this
                ' email switched off.
                Return Nothing
            Else
                Return LKCurrentRecord.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override from UserGetLabelDsc first; otherwise the translated
    ''' "SendWithdrawalAndTransferToTeacherEmail" string with the English wording as fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendWithdrawalAndTransferToTeacherEmail), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            ' Boolean flags are not hidden when False, even in View mode; a False flag is still
            ' shown unless user code answers Hide.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendWithdrawalAndTransferToTeacherEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.SendResourceAssignedEmail"

    ''' <summary>Send Resource Assigned Email</summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            ' Designer mode returns Nothing, which converts to False for this Boolean.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' False when no service type is linked; the caller sees the same value as a record
                ' with the flag unset.
                Return Nothing
            Else
                Return LKCurrentRecord.SendResourceAssignedEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for the resource-assigned flag: per-user override via UserGetLabelDsc, else the
    ''' language string with its English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_SendResourceAssignedEmail), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            ' Notspecified shows this flag in every ViewMode; only Hide or an unknown enum value
            ' hides it.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SendResourceAssignedEmail))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ResourceServiceType"
    ''' <summary>Resource Service Type</summary>
    ''' <remarks>
    ''' Specifies a ServiceType where service resources are stored. e.g. classroom type ServiceType where Classrooms are the Resources of each record. If left blank, the resources can be attached to any Service.
    ''' </remarks>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' Designer mode gets a fixed Guid parsed from a literal instead of Nothing, so a
            ' designer binding has a Guid value to show.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' For Guid? Nothing stays a real null, so both a missing lookup record and a blank
                ' ResourceServiceType column come out as null and cannot be told apart here.
                Return Nothing
            Else
                Return LKCurrentRecord.ResourceServiceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label lookup keyed by NameOf(ServiceType_ResourceServiceType); the language key is the bare
    ''' column name "ResourceServiceType".
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ResourceServiceType), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            ' Unlike the flag fields, this one can hide itself when there is nothing to display,
            ' but only in View mode and only when user code gives no explicit answer.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ResourceServiceType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Null covers both a blank column and no linked service type, so in
                            ' View mode either case hides the field; in any other ViewMode the
                            ' field is shown regardless of its value.
                            If Me.ServiceType_ResourceServiceType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.AssignmentInfo"
    ''' <summary>Assignment Info</summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' Designer mode returns a placeholder naming the column, so designer layouts show
            ' non-empty text and the View-mode emptiness check leaves the field visible.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing for a missing record; the _Visible getter treats this exactly like an
                ' empty string.
                Return Nothing
            Else
                Return LKCurrentRecord.AssignmentInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Per-user label override first, then the translated "AssignmentInfo" string with its English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_AssignmentInfo), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            ' Text fields follow the three-step rule with one addition: in View mode an empty
            ' value hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AssignmentInfo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so this one test
                            ' covers both an empty AssignmentInfo and a missing lookup record.
                            ' Example: no linked service type, so ServiceType_AssignmentInfo is
                            ' Nothing, Nothing = "" is True, and the getter returns False.
                            If ServiceType_AssignmentInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ApplicationText"
    ''' <summary>Application Text</summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' Placeholder text in the designer keeps the field non-empty and so visible under the
            ' View-mode check.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing when no service type is linked, which the visibility check treats as
                ' empty.
                Return Nothing
            Else
                Return LKCurrentRecord.ApplicationText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override first, then the language string keyed "ApplicationText" with the English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ApplicationText), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            ' A Hide or Show from user code beats the emptiness test below; that test applies only
            ' to Notspecified in View mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ApplicationText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Hides in View mode when ApplicationText is empty or Nothing; in any
                            ' other mode the field is shown even when empty.
                            If ServiceType_ApplicationText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.AcceptedText"
    ''' <summary>Accepted Text</summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            ' Designer placeholder, non-empty so the View-mode check keeps the field visible in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' A missing record yields Nothing, which the _Visible getter treats as empty.
                Return Nothing
            Else
                Return LKCurrentRecord.AcceptedText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override via UserGetLabelDsc, else the translated "AcceptedText" string.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_AcceptedText), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            ' Same rule as the other text fields: explicit Hide or Show wins, Notspecified in View
            ' mode hides empty text, any other mode shows it.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_AcceptedText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Nothing and "" compare equal in VB, so both a blank AcceptedText and
                            ' a missing service type hide the field here.
                            If ServiceType_AcceptedText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.OfferAcceptanceInfo"
    ''' <summary>Offer Acceptance Info</summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            ' Designer placeholder naming the column.
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing when no service type is linked; the visibility check below treats this
                ' as empty.
                Return Nothing
            Else
                Return LKCurrentRecord.OfferAcceptanceInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label lookup for OfferAcceptanceInfo, with the English text as fallback when no translation
    ''' exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_OfferAcceptanceInfo), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            ' View-mode emptiness check as for the other 4000-character text fields; an
            ' unrecognised enum answer hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_OfferAcceptanceInfo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Example: OfferAcceptanceInfo of "" in View mode with Notspecified
                            ' gives False; the same value in any other mode gives True.
                            If ServiceType_OfferAcceptanceInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.WithdrawalEmailText"
    ''' <summary>Withdrawal Email Text</summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' Designer placeholder for the withdrawal email text.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing for a missing record, treated as empty by the _Visible getter.
                Return Nothing
            Else
                Return LKCurrentRecord.WithdrawalEmailText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Per-user override, else the translated "WithdrawalEmailText" string with its English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_WithdrawalEmailText), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            ' Text-field visibility: Hide or an unrecognised enum value hides, Show shows,
            ' Notspecified depends on ViewMode and on the text.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_WithdrawalEmailText))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Hidden in View mode when the text is empty or Nothing; shown when
                            ' editing or in any other mode.
                            If ServiceType_WithdrawalEmailText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.DirectPurchase"
    ''' <summary>Direct Purchase</summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            ' Nothing becomes False for this Boolean in designer mode.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' A missing service type reads as False, the same as the flag being switched off.
                Return Nothing
            Else
                Return LKCurrentRecord.DirectPurchase
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override first, then the "DirectPurchase" language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_DirectPurchase), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            ' Boolean flag: Notspecified shows it in every ViewMode, so only Hide or an unknown
            ' enum value removes it.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_DirectPurchase))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.UseOfferProcess"
    ''' <summary>Use Offer Process</summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' Designer mode reads as False through Nothing conversion.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' No linked service type reads as False.
                Return Nothing
            Else
                Return LKCurrentRecord.UseOfferProcess
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for UseOfferProcess: override, then translation with English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_UseOfferProcess), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            ' Shown on Notspecified in every ViewMode; a False value is not hidden.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_UseOfferProcess))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ProgressSchedules"
    ''' <summary>Progress Schedules</summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            ' Designer mode gives False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' False when the lookup record is missing.
                Return Nothing
            Else
                Return LKCurrentRecord.ProgressSchedules
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override-then-translation label keyed by NameOf(ServiceType_ProgressSchedules).
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressSchedules), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            ' Same flag visibility rule: only Hide or an unknown enum value hides it.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressSchedules))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ProgressActivities"
    ''' <summary>Progress Activities</summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            ' Nothing converts to False for this Boolean in the designer.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Missing lookup record reads as False.
                Return Nothing
            Else
                Return LKCurrentRecord.ProgressActivities
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for ProgressActivities: UserGetLabelDsc override, else the translated string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressActivities), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            ' Flag visibility: Notspecified shows it in both branches of the ViewMode check.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivities))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ProgressActivitiesAutomatically"
    ''' <summary>Progress Activities Automatically</summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            ' Designer mode gives False.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' No linked service type reads as False, indistinguishable from a stored False.
                Return Nothing
            Else
                Return LKCurrentRecord.ProgressActivitiesAutomatically
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override, else the "ProgressActivitiesAutomatically" language string with the English
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesAutomatically), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            ' Only Hide or an unknown enum value hides this flag.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesAutomatically))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ProgressActivitiesReminderPeriod"
    ''' <summary>Progress Activities Reminder Period</summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Designer mode returns 1, a non-zero sample, so the View-mode zero check below leaves
            ' the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing converts to 0 for Integer, so a missing lookup record reads as a period
                ' of 0.
                Return Nothing
            Else
                Return LKCurrentRecord.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override, else the translated "ProgressActivitiesReminderPeriod" string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesReminderPeriod), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            ' Numeric field with an emptiness rule: zero counts as empty in View mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesReminderPeriod))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            ' Comparing an Integer with Nothing compares it with 0, so in View
                            ' mode a period of 0, including the 0 produced when no service type is
                            ' linked, hides the field. Example: 14 shows, 0 hides; in any other
                            ' mode both show.
                            If ServiceType_ProgressActivitiesReminderPeriod = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.ProgressActivitiesTimeLimit"
    ''' <summary>Progress Activities Time Limit</summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' Designer sample of 1 for this Byte.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing converts to 0 for Byte, so a missing record reads as a time limit of 0.
                Return Nothing
            Else
                Return LKCurrentRecord.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override first, then the "ProgressActivitiesTimeLimit" language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesTimeLimit), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            ' Unlike the reminder period, a time limit of 0 is not hidden in View mode;
            ' Notspecified shows the field in every mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesTimeLimit))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.StartDateOption"
    ''' <summary>Start Date Option</summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Designer sample of 1, which the _Formatted getter renders as "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' A missing record reads as 0, which has no flag bits set and formats as an empty
                ' string.
                Return Nothing
            Else
                Return LKCurrentRecord.StartDateOption
            End If
        End Get
    End Property
    ''' <summary>
    ''' StartDateOption holds bit flags. An override from UserGetFormattedValue wins outright;
    ''' otherwise bits 1, 2 and 4 are tested in that order and the matching phrases are joined with
    ''' " And ". Example: 5 (1+4) gives "Start ASAP And Start Next Term"; 2 gives "Start of Term or
    ''' Half Term"; 0, or a value with only higher bits such as 8, gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim DefaultValue As String = ""
            ' On True the override is returned as DefaultValue stands after the call; on False the
            ' phrases below are appended onto DefaultValue as it stands after the call.
            If Me.UserGetFormattedValue(NameOf(ServiceType_StartDateOption), DefaultValue) Then Return DefaultValue
            ' ServiceType_StartDateOption is read again for each bit test, so each test goes
            ' through the lookup or the designer sample afresh.
            If (Me.ServiceType_StartDateOption And 1) <> 0 Then
                ' The separator is added only when a phrase is already present, so a single phrase
                ' never starts with " And ".
                If DefaultValue <> "" Then DefaultValue &= " And "
                DefaultValue &= "Start ASAP"
            End If
            If (Me.ServiceType_StartDateOption And 2) <> 0 Then
                If DefaultValue <> "" Then DefaultValue &= " And "
                DefaultValue &= "Start of Term or Half Term"
            End If
            If (Me.ServiceType_StartDateOption And 4) <> 0 Then
                If DefaultValue <> "" Then DefaultValue &= " And "
                DefaultValue &= "Start Next Term"
            End If
            Return DefaultValue
        End Get
    End Property
    ''' <summary>
    ''' Label override, else the translated "StartDateOption" string with the English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_StartDateOption), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            ' Visibility of the option as a whole; Notspecified shows it in every ViewMode,
            ' whatever flags are set.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_StartDateOption))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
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
    ''' Visibility of one start-date choice, keyed by a literal string rather than NameOf, so the
    ''' compiler will not catch a rename of either side. It ignores ViewMode and whether the
    ''' matching bit is set: Notspecified and Show give True, Hide and unknown values give False.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the literal key "ServiceType_StartDateOption_StartNextHalfTerm"; nothing in
    ''' this code ties the key to a particular bit of the option.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule for the literal key "ServiceType_StartDateOption_StartNextTerm", again
    ''' independent of ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.StartDateOverrun"
    ''' <summary>Start Date Overrun</summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' Designer sample of 1 for this Byte.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing converts to 0, so a missing lookup record reads as an overrun of 0.
                Return Nothing
            Else
                Return LKCurrentRecord.StartDateOverrun
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label override first, then the "StartDateOverrun" language string.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim DefaultLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ServiceType_StartDateOverrun), DefaultLabel) Then
                Return DefaultLabel
            Else
                Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shown on Notspecified in every ViewMode; an overrun of 0 is not hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_StartDateOverrun))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case CardViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.InvoiceFrequency"
    ''' <summary>Invoice Frequency</summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' Designer sample "T", which the _Formatted getter renders as "Termly"; the single
            ' character fits the MaxLength of 1 on the attribute.
            If Bootstrapper.IsDesignMode Then Return "T"
            Dim LKCurrentRecord = Me.ServiceType_ServiceTypeLK
            If LKCurrentRecord Is Nothing Then
                ' Nothing when no service type is linked; the _Formatted getter turns this into an
                ' empty string.
                Return Nothing
            Else
                Return LKCurrentRecord.InvoiceFrequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override from UserGetFormattedValue first; otherwise the one-character code is mapped, "T"
    ''' to "Termly" and "Y" to "Yearly", and anything else gives an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Me.UserGetFormattedValue(NameOf(ServiceType_InvoiceFrequency), DefaultValue) Then Return DefaultValue
            ' Nothing is replaced by "" so the Select sees a string even when no service type is
            ' linked; that case then falls to Case Else.
            DefaultValue = If(ServiceType_InvoiceFrequency Is Nothing, "", ServiceType_InvoiceFrequency)
            Select Case DefaultValue
                Case "T"
                    Return "Termly"
                Case "Y"
                    Return "Yearly"
                ' Codes other than T and Y, and the empty string, produce no text rather than
                ' echoing the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
#End Region

#End Region

End Class
