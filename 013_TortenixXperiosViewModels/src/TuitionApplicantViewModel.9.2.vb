' Exposes settings from the service-type lookup view model returned by ServiceType_ServiceTypeLK
' as read-only applicant properties, each with a matching caption property and a visibility
' property. Value getters return fixed placeholders in design mode. When no lookup is available
' they return False, 0 or Nothing; otherwise they pass the lookup's field through. Caption getters
' ask UserGetLabelDsc first and use XperiosLanguage.GetLanguageString with an English default only
' when it returns False. Visibility getters consult UserCodeCheckVisibility and look at ViewMode
' only when it reports Notspecified. No getter here stores a result, so each read goes back to the
' lookup or to the user-level overrides.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.API
Imports Tortenix.Xperios.Models.Constants

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Admin ServiceType"

    ''' <summary>
    ''' Caption for the withdrawal-email setting. Every caption property in this region has this
    ''' shape: v starts empty, and when UserGetLabelDsc returns True, whatever v holds after that
    ''' call is returned unchanged, even if it is still empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalEmail", v) Then
                ' Runs only when UserGetLabelDsc returns False. The language key drops the
                ' ServiceType_ prefix used for the user label key, so the two lookups for the same
                ' field use different keys. The second argument is the English text passed as the
                ' default.
                v = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Visibility properties share this decision order: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright, and only Notspecified falls through to a check on
    ''' ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this flag every ViewMode branch returns True, so under Notspecified the
                    ' field shows in Create, Read, Update and any other mode alike.
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the SendTransferEmail column of tblServiceType; the
    ''' property itself only reads the value and has no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")>
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            ' The design-mode test runs before the lookup is read, so at design time
            ' ServiceType_ServiceTypeLK is never touched and the flag reads as False.
            If Bootstrapper.IsDesignMode Then Return False

            ' The lookup property is read once into lkvm, and that same reference is both
            ' null-checked and read from, rather than evaluating the property twice.
            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                ' A missing lookup yields False, the same as a flag that is set to False, so
                ' callers cannot tell the two cases apart from this value alone.
                Return False
            End If
            Return lkvm.SendTransferEmail
        End Get
    End Property
    ''' <summary>
    ''' Caption for the transfer-email flag. The user label key is ServiceType_SendTransferEmail,
    ''' and the language fallback key is SendTransferEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_SendTransferEmail", v) Then
                v = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Same Hide, Show and Notspecified handling as the other flags; under Notspecified the
    ''' transfer-email flag is visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Flag column SendNextLessonEmail. Like the other Boolean settings, it is False in design mode
    ''' and False when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")>
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Passes the lookup's field straight through with no conversion.
            Return lkvm.SendNextLessonEmail
        End Get
    End Property
    ''' <summary>
    ''' Caption for the next-lesson email flag, with the user label first and the language string
    ''' second.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNextLessonEmail", v) Then
                v = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified this flag is shown in every ViewMode; only an explicit Hide, or an
    ''' unrecognised enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Flag for the combined withdrawal-and-transfer teacher email, read from the column of the
    ''' same name.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            ' Design-mode placeholder is False, so a designer preview shows the checkbox cleared.
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            Return lkvm.SendWithdrawalAndTransferToTeacherEmail
        End Get
    End Property
    ''' <summary>
    ''' The caption's language key and English default are both built from the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", v) Then
                v = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows the always-shown-when-Notspecified pattern used by the other Boolean
    ''' flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Flag for the resource-assigned email, read from the same lookup instance as every other
    ''' setting in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Returns the lookup's value as is; no other property here combines it with a second
            ' flag.
            Return lkvm.SendResourceAssignedEmail
        End Get
    End Property
    ''' <summary>
    ''' Caption lookup for the resource-assigned flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", v) Then
                v = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Nullable Guid. Unlike the Boolean settings, a missing lookup gives Nothing rather than a
    ''' default value, which lets the visibility rule below treat "no value" as its own case.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so HasValue is True in the designer and
            ' the Create-mode visibility check below shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                ' Nothing here means either that no lookup was found or that, in the lookup's
                ' Guid? field, none is set.
                Return Nothing
            End If
            Return lkvm.ResourceServiceType
        End Get
    End Property
    ''' <summary>
    ''' Caption for the resource service type.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ResourceServiceType", v) Then
                v = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' First visibility rule in this region that depends on the value itself. In Create mode an
    ''' unset value hides the field, while any other mode shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' Worked case: in Create with no lookup loaded,
                            ' ServiceType_ResourceServiceType returns Nothing, so HasValue is
                            ' False and the field is hidden. With a lookup whose Guid is set, it
                            ' is shown.
                            If Not (ServiceType_ResourceServiceType.HasValue) Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Case Else covers Read and Update as well as any other mode, so outside
                        ' Create the field is shown even when the Guid is unset.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with MaxLength 4000 given in the attribute. The property itself does not trim or
    ''' check the length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' The design-mode placeholder is a non-empty string, so the Create-mode emptiness test
            ' below shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return "(AssignmentInfo Value)"

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                ' A missing lookup returns Nothing, not an empty string; the visibility rule
                ' treats both the same way.
                Return Nothing
            End If
            Return lkvm.AssignmentInfo
        End Get
    End Property
    ''' <summary>
    ''' Caption for the assignment info text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_AssignmentInfo", v) Then
                v = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' For the text settings, Create mode hides the field when the value is empty. Every other mode
    ''' shows it whenever Notspecified is reported.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' VB's = operator on strings treats Nothing as equal to "", so both a
                            ' missing lookup (Nothing) and an empty stored text make this True and
                            ' hide the field in Create. A text such as "x" keeps it visible.
                            If ServiceType_AssignmentInfo = "" Then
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
    ''' Application text, with the same 4000-character attribute and the same
    ''' Nothing-on-missing-lookup behaviour as the other text settings.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            ' Placeholder is non-empty so the designer shows the field.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationText Value)"

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return Nothing
            End If
            ' Returned unchanged from the lookup; no trimming, so whitespace-only text is not ""
            ' and stays visible in Create.
            Return lkvm.ApplicationText
        End Get
    End Property
    ''' <summary>
    ''' Caption for the application text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ApplicationText", v) Then
                v = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Create mode hides empty application text. Read and Update show it even when empty, so users
    ''' can still see the empty field there.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' Nothing and "" both count as empty here, for the same language
                            ' reason as the assignment info check.
                            If ServiceType_ApplicationText = "" Then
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
    ''' Accepted text, following the text-setting pattern: placeholder in design mode, Nothing
    ''' without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return Nothing
            End If
            ' The lookup's value is passed through without formatting.
            Return lkvm.AcceptedText
        End Get
    End Property
    ''' <summary>
    ''' Caption for the accepted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_AcceptedText", v) Then
                v = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified, Create hides the field only when the text is empty or Nothing; other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' Example: with ViewMode Create and lookup text "" the getter returns
                            ' False; with lookup text "Welcome" it returns True.
                            If ServiceType_AcceptedText = "" Then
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
    ''' Offer acceptance info text from the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            ' Non-empty placeholder keeps the field visible in design mode.
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return Nothing
            End If
            Return lkvm.OfferAcceptanceInfo
        End Get
    End Property
    ''' <summary>
    ''' Caption for the offer acceptance info.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", v) Then
                v = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Same empty-hides-in-Create rule as the other text settings.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' String comparison against "" also catches Nothing from a missing
                            ' lookup.
                            If ServiceType_OfferAcceptanceInfo = "" Then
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
    ''' Withdrawal email body text from the lookup, limited to 4000 characters by its editor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' The placeholder is a non-empty string in parentheses, which keeps the Create-mode
            ' rule showing the field.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return Nothing
            End If
            Return lkvm.WithdrawalEmailText
        End Get
    End Property
    ''' <summary>
    ''' Caption for the withdrawal email text.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", v) Then
                v = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Create only when the text is empty or Nothing; shown in every other mode when
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' The empty-text test reads ServiceType_WithdrawalEmailText again,
                            ' which re-reads the lookup rather than reusing an earlier value.
                            If ServiceType_WithdrawalEmailText = "" Then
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
    ''' Boolean direct-purchase setting; it returns False both in design mode and without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Passed straight through from the lookup.
            Return lkvm.DirectPurchase
        End Get
    End Property
    ''' <summary>
    ''' Caption for the direct purchase flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_DirectPurchase", v) Then
                v = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified it is visible in every mode, because all three ViewMode branches return
    ''' True.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Boolean offer-process setting, read the same way as the other flags.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Returns the lookup's value, unmodified.
            Return lkvm.UseOfferProcess
        End Get
    End Property
    ''' <summary>
    ''' Caption for the offer process flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_UseOfferProcess", v) Then
                v = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' No value-based rule: Notspecified always shows this flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Boolean schedule-progression setting.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' The lookup value is returned directly.
            Return lkvm.ProgressSchedules
        End Get
    End Property
    ''' <summary>
    ''' Caption for the progress schedules flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", v) Then
                v = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Visible in every ViewMode unless UserCodeCheckVisibility reports Hide or an unrecognised
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Boolean pupil-progression setting.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Direct pass-through of the lookup field.
            Return lkvm.ProgressPupils
        End Get
    End Property
    ''' <summary>
    ''' Caption for the progress pupils flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupils", v) Then
                v = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Same all-modes-visible rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Boolean automatic-progression setting, also False without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return False
            End If
            ' Returned unchanged from the lookup.
            Return lkvm.ProgressPupilsAutomatically
        End Get
    End Property
    ''' <summary>
    ''' Caption for the automatic progression flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", v) Then
                v = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Integer setting. Here 0 doubles as the "no lookup" result and is also the value the
    ''' Create-mode visibility rule treats as unset.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            ' Design mode returns 1 rather than 0, so the Create-mode rule below shows the field
            ' in the designer.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                ' A missing lookup gives 0, which the visibility rule below then treats as "no
                ' value" and hides in Create.
                Return 0
            End If
            Return lkvm.ProgressPupilsReminderPeriod
        End Get
    End Property
    ''' <summary>
    ''' Caption for the reminder period.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", v) Then
                v = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Number settings use zero as the empty case. This one hides only in Create and only when the
    ''' period is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            ' Example: in Create with a stored period of 0, or no lookup at all,
                            ' the field is hidden. With a period of 7 it is shown, and in Read or
                            ' Update it is shown even at 0.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then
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
    ''' Byte setting. It has the same 1-in-design and 0-without-lookup defaults as the reminder
    ''' period, but no zero-based hiding.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return 0
            End If
            ' Byte value from the lookup, returned without conversion or range checking.
            Return lkvm.ProgressPupilsTimeLimit
        End Get
    End Property
    ''' <summary>
    ''' Caption for the time limit.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", v) Then
                v = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Unlike the reminder period, every ViewMode returns True here, so a time limit of 0 is still
    ''' shown in Create.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Byte read as a set of bit flags. Bits 1, 2 and 4 are decoded by the Formatted property
    ''' below, and any higher bits are ignored there.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1, which the Formatted property turns into the single phrase for
            ' bit 1.
            If Bootstrapper.IsDesignMode Then Return 1

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                ' A missing lookup gives 0, which formats to an empty string because no bit is
                ' set.
                Return 0
            End If
            Return lkvm.StartDateOption
        End Get
    End Property
    ''' <summary>
    ''' Builds display text from the option bits, joining the phrases for set bits in order 1, 2, 4
    ''' with " And " between them.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim v As String = ""
            ' If UserGetFormattedValue returns True, the bits are not decoded at all and whatever
            ' v then holds is returned.
            If Not UserGetFormattedValue("ServiceType_StartDateOption", v) Then
                ' Each test masks one bit with And. Example: 5 sets bits 1 and 4 and yields "Start
                ' ASAP And Start Next Term"; 6 yields "Start of Term or Half Term And Start Next
                ' Term"; 0 or 8 yield "".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator goes in only when a phrase is already present, so a single set
                    ' bit gives no leading " And ". This relies on v starting empty.
                    If v <> "" Then v += " And "
                    v += "Start ASAP"
                End If
                ' Bit 2 is checked independently of bit 1, so any combination of the three bits
                ' can appear in the text.
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If v <> "" Then v += " And "
                    v += "Start of Term or Half Term"
                End If
                ' Bit 4 is tested last, so its phrase always comes at the end when it is present.
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If v <> "" Then v += " And "
                    v += "Start Next Term"
                End If
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Caption for the start date option as a whole; the per-option visibility properties below
    ''' have no captions of their own here.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", v) Then
                v = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the whole option group follows the always-shown-when-Notspecified pattern.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ControlViewModeEnum.Create
                            Return True
                        Case ControlViewModeEnum.Read, ControlViewModeEnum.Update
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
    ''' Visibility of one choice within the start date options, keyed separately from the group key.
    ''' It does not look at ViewMode: Notspecified simply shows it, and it is independent of whether
    ''' bit 1 is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default; only an explicit Hide, or an unrecognised enum value,
                    ' removes this choice.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of another start date choice, with its own user key. Like the other choices, it
    ''' does not depend on ViewMode or on the stored bits.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default is visible in every mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the next-term choice, with the same key-only rule as the two choices above.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible unless an explicit Hide or an unrecognised value is reported.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte setting returned as stored. It is 1 in design mode and 0 without a lookup, and no
    ''' formatting or visibility logic is applied to it here.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Dim lkvm As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If lkvm Is Nothing Then
                Return 0
            End If
            ' Passed straight through from the lookup instance read just above.
            Return lkvm.StartDateOverrun
        End Get
    End Property
    ''' <summary>
    ''' Caption for the start date overrun. It is looked up the same way as the other captions: the
    ''' user label first, then the language string with its English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim v As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", v) Then
                v = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return v
        End Get
    End Property

#End Region

End Class
