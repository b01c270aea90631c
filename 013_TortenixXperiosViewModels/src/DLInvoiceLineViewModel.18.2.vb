Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel
#Region "Designer Visible Properties"
    ''' <summary>
    ''' Every property in this region is read-only and mirrors a setting of the linked service type.
    ''' Each setting has a value, a _Label and a _Visible property. The string keys passed to the
    ''' user-customisation calls match the property name and must be kept in step with it if the
    ''' property is renamed.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            ' Every _Visible property in this region follows the same rule. An explicit True or
            ' False from user customisation wins outright. Any other result falls through to the
            ' ViewMode rules below.
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    ' This Select has only Case Else, so the field shows in every view mode. A
                    ' mode-specific rule would go as a Case above it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design mode returns a fixed sample instead of reading the lookup, so the designer
            ' never goes through ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' The getter stores nothing. Each read goes through ServiceType_ServiceTypeLK again
            ' and follows whatever service type the line is currently linked to.
            Return (ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim vLabel = ""
            ' A label set by user customisation wins. Otherwise the language lookup uses the bare
            ' field name, without the ServiceType_ prefix of the customisation key, and falls back
            ' to the English text given here.
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.SendResourceAssignedEmail)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The type is Guid?, so an unset resource service type is Nothing rather than a default Guid.
    ''' The HasValue check in the _Visible property depends on that.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            ' Design mode returns a parsed Guid rather than Nothing. HasValue is then True, and
            ' the field stays visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return (ServiceType_ServiceTypeLK?.ResourceServiceType)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' In new-data mode the field is hidden until a resource service type
                            ' is set. In every other mode it shows even when empty.
                            If ServiceType_ResourceServiceType.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The 4000 in the attribute is only declared there. This getter returns the lookup text
    ''' unchanged and does not shorten it.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            ' Design time shows the field name in brackets, so the sample is never empty and the
            ' new-data check keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(AssignmentInfo Value)"
            Return (ServiceType_ServiceTypeLK?.AssignmentInfo)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        ' _NewData is the only mode with its own rule. When an existing line is
                        ' viewed or edited, the field shows even if its text is empty.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' VB's string = treats Nothing as equal to "". A line whose service
                            ' type lookup is missing therefore hides this field in new-data mode,
                            ' just as an empty text does.
                            If ServiceType_AssignmentInfo = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ApplicationText Value)"
            Return (ServiceType_ServiceTypeLK?.ApplicationText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' This follows the AssignmentInfo rule: an empty or missing text hides
                            ' the field in new-data mode.
                            If ServiceType_ApplicationText = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AcceptedText Value)"
            Return (ServiceType_ServiceTypeLK?.AcceptedText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' This follows the AssignmentInfo rule: an empty or missing text hides
                            ' the field in new-data mode.
                            If ServiceType_AcceptedText = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(OfferAcceptanceInfo Value)"
            Return (ServiceType_ServiceTypeLK?.OfferAcceptanceInfo)
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' This follows the AssignmentInfo rule: an empty or missing text hides
                            ' the field in new-data mode.
                            If ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalEmailText Value)"
            Return (ServiceType_ServiceTypeLK?.WithdrawalEmailText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' This follows the AssignmentInfo rule: an empty or missing text hides
                            ' the field in new-data mode.
                            If ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalRequestText Value)"
            Return (ServiceType_ServiceTypeLK?.WithdrawalRequestText)
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' This follows the AssignmentInfo rule: an empty or missing text hides
                            ' the field in new-data mode.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.DirectPurchase)
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.UseOfferProcess)
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.ProgressSchedules)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.ProgressPupils)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupils", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsAutomatically)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsReminderPeriod)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' Zero counts as not set here, so a reminder period of 0 hides the
                            ' field while new data is entered. The design-time value of 1 keeps
                            ' the field visible in the designer.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            ' A Byte holds 0 to 255. Unlike the reminder period, this setting has no new-data
            ' check, so 0 still shows.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsTimeLimit)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.ShowSLAsByTerm)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ShowSLAsByTerm", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The value is a Byte, so it holds 0 to 255. Only the three named flags produce text, and any
    ''' other bits are ignored by the formatting below.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' This design sample also passes through the flag checks in _Formatted, since that
            ' property reads the same value.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (ServiceType_ServiceTypeLK?.StartDateOption)
        End Get
    End Property
    ''' <summary>
    ''' This property turns the start-date flags into readable text. The _Label property below
    ''' supplies the caption, and this one supplies the displayed value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim vValue = ""
            ' A formatted value from user customisation replaces the flag text completely. The
            ' flag checks run only when no such value is given.
            If UserGetFormattedValue("ServiceType_StartDateOption", vValue) = False Then
                ' ServiceType_StartDateOption is read as a set of bit flags. Each constant is
                ' tested with a bitwise And, so several options can be on at once. With Start_ASAP
                ' and Start_NextTerm both set, the result is "Start ASAP And Start Next Term".
                ' With no flag set, the text stays empty.
                If ((ServiceType_StartDateOption) And Start_ASAP) <> 0 Then
                    ' The separator is added only when some text is already there, so a single
                    ' option never gets a leading " And ". The order of these three checks fixes
                    ' the order of the phrases in the result.
                    If vValue <> "" Then vValue &= " And "
                    vValue &= "Start ASAP"
                End If
                If ((ServiceType_StartDateOption) And Start_SchoolOrHalfTerm) <> 0 Then
                    If vValue <> "" Then vValue &= " And "
                    vValue &= "Start of Term or Half Term"
                End If
                If ((ServiceType_StartDateOption) And Start_NextTerm) <> 0 Then
                    If vValue <> "" Then vValue &= " And "
                    vValue &= "Start Next Term"
                End If
            End If
            Return vValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return vLabel
        End Get
    End Property
#End Region
End Class
