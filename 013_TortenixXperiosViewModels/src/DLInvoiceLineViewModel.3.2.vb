' Exposes columns of the linked service type record as read-only properties of an invoice line
' view model. Each column gets a value property, a display label and a visibility flag, and two
' coded columns also get a formatted text. Every value getter reads the lookup view model from
' ServiceType_ServiceTypeLK and returns its matching member, or the type's default when that
' lookup is Nothing; while Bootstrapper.IsDesignMode is set it returns a fixed sample instead.
' Labels and formatted text ask the user-code hooks UserGetLabelDsc and UserGetFormattedValue
' first, and visibility asks UserCodeCheckVisibility first, with ViewMode consulted only when that
' hook answers Notspecified. Nothing is cached, so each read re-evaluates the lookup and the
' hooks.
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel


#Region "LK Field: ServiceType_SendWithdrawalAndTransferToTeacherEmail"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the SendWithdrawalAndTransferToTeacherEmail
    ''' column of tblServiceType; the value is read from the linked service type each time rather
    ''' than stored on the invoice line.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail() As Boolean
        Get
            ' In design mode a constant is returned, so a designer can render the view without
            ' ServiceType_ServiceTypeLK being read at all.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local, so the Nothing check and the member read
                ' act on the same object.
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' The property is Boolean, so Return Nothing converts to False; with no linked
                ' service type this flag reads the same as one that is switched off.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label comes from a user override when UserGetLabelDsc returns True, keyed by the full
    ''' property name; otherwise it comes from the language table.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label() As String
        Get
            Dim r = ""
            ' r starts empty and is returned exactly as the call leaves it, so an override decides
            ' the whole text, an empty one included.
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", r) Then
                Return r
            Else
                ' The language key is the bare column name without the ServiceType_ prefix, while
                ' the override key above keeps the prefix; the second argument is the English
                ' default text.
                Return XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility is settled in two stages: a Hide or Show from user code wins outright, and only
    ''' Notspecified falls through to the built-in rules by view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This column has no rule for any view mode; Insert, Update and the rest all
                    ' have empty branches and fall through to Return True.
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                ' Any hook result other than the three named enum values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_SendResourceAssignedEmail"
    ''' <summary>
    ''' SendResourceAssignedEmail follows the same Boolean pattern: False in design mode, and False
    ''' as well when no service type is linked, through the Nothing conversion.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' A missing lookup cannot be told apart from a stored False here, since Nothing
                ' becomes False for Boolean.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.SendResourceAssignedEmail
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view mode adds a rule, so the field shows unless the hook says Hide or
                    ' returns an unnamed value.
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ResourceServiceType"
    ''' <summary>
    ''' Unlike the Boolean columns, this Nullable Guid keeps the unlinked case visible to callers,
    ''' because Return Nothing yields a Nullable with no value.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")>
    Public ReadOnly Property ServiceType_ResourceServiceType() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a parsed Guid, so HasValue is True in the designer and the
                ' Insert rule below keeps the field shown there.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' With no linked service type this gives a Nullable with HasValue False, the same
                ' as a linked record whose ResourceServiceType is empty.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ResourceServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' On Insert the field hides whenever there is no value, whether the
                            ' column is empty or no service type is linked; in Update mode it
                            ' shows either way.
                            If Not ServiceType_ResourceServiceType.HasValue Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_AssignmentInfo"
    ''' <summary>
    ''' MaxLength:=4000 on the attribute describes the column size to the editor; the getter itself
    ''' neither trims nor checks the length.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AssignmentInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design placeholder is non-empty, so the Insert rule below keeps the field
                ' visible in the designer.
                Return "(AssignmentInfo Value)"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' For a String property Nothing is returned as it is, not turned into an empty
                ' string.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.AssignmentInfo
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_AssignmentInfo", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' VB's = treats Nothing as equal to "", so on Insert the field hides
                            ' both when the text is empty and when no service type is linked;
                            ' Update shows it in both cases.
                            If ServiceType_AssignmentInfo = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ApplicationText"
    ''' <summary>
    ''' ApplicationText uses the same text pattern as AssignmentInfo: a bracketed design
    ''' placeholder, Nothing when unlinked, and a 4000-character editor size.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ApplicationText
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ApplicationText", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' Hidden on Insert when ApplicationText is Nothing or empty, because =
                            ' compares Nothing as ""; other view modes leave it shown.
                            If ServiceType_ApplicationText = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_AcceptedText"
    ''' <summary>
    ''' AcceptedText is another 4000-character text column read through the same lookup, with its
    ''' own design placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.AcceptedText
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_AcceptedText", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' The Insert rule hides empty or missing AcceptedText, so a new record
                            ' shows this text only when the linked service type supplies some.
                            If ServiceType_AcceptedText = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_OfferAcceptanceInfo"
    ''' <summary>
    ''' OfferAcceptanceInfo is read the same way; unlinked gives Nothing and design mode gives its
    ''' bracketed placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.OfferAcceptanceInfo
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' On Insert a Nothing or empty OfferAcceptanceInfo hides the field;
                            ' Update and the remaining modes fall through to Return True.
                            If ServiceType_OfferAcceptanceInfo = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_WithdrawalEmailText"
    ''' <summary>
    ''' WithdrawalEmailText is the last of the 4000-character text columns and follows the same
    ''' lookup and placeholder rules.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.WithdrawalEmailText
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' As with the other text columns, Insert hides the field only for
                            ' Nothing or empty text; any non-empty value, even whitespace, keeps
                            ' it shown.
                            If ServiceType_WithdrawalEmailText = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_DirectPurchase"
    ''' <summary>
    ''' DirectPurchase is a Boolean column: False in design mode, and False when unlinked because
    ''' Nothing converts to False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.DirectPurchase
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode rule applies, so a False value is still shown on Insert, unlike
                    ' the empty text columns.
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_UseOfferProcess"
    ''' <summary>
    ''' UseOfferProcess follows the same Boolean pattern, so an unlinked service type reads as
    ''' False.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.UseOfferProcess
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ProgressSchedules"
    ''' <summary>
    ''' ProgressSchedules is another Boolean read through the lookup; design mode and the unlinked
    ''' case both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ProgressSchedules
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ProgressPupils"
    ''' <summary>
    ''' ProgressPupils follows the same Boolean pattern with no view-mode rule in its visibility.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ProgressPupils
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ProgressPupils", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ProgressPupilsAutomatically"
    ''' <summary>
    ''' ProgressPupilsAutomatically is a Boolean with the same defaults; its visibility depends only
    ''' on the user-code hook.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ProgressPupilsAutomatically
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ProgressPupilsReminderPeriod"
    ''' <summary>
    ''' ProgressPupilsReminderPeriod is an Integer; design mode returns 1, so the zero check on
    ''' Insert does not hide it in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' For Integer, Return Nothing converts to 0.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ProgressPupilsReminderPeriod
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' On Insert a zero period hides the field; an unlinked service type
                            ' also reads as 0 and hides it too, while a period of 1 or more, or a
                            ' negative one, shows it.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_ProgressPupilsTimeLimit"
    ''' <summary>
    ''' ProgressPupilsTimeLimit is a Byte: design mode gives 1, and an unlinked service type reads
    ''' as 0 through the Nothing conversion.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.ProgressPupilsTimeLimit
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike ProgressPupilsReminderPeriod, no Insert rule checks for zero here, so
                    ' a zero limit stays visible unless the hook hides it.
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_StartDateOption"
    ''' <summary>
    ''' StartDateOption holds bit flags decoded by the Formatted property below: 1, 2 and 4 each
    ''' mark one start option, and they can be combined in one value.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value 1 sets only the lowest flag, so in the designer the formatted
                ' text is "Start ASAP".
                Return 1
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.StartDateOption
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted text joins the names of every set flag with " And ", in ascending bit order.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted() As String
        Get
            Dim r = ""
            ' When the hook returns True, r as the call left it is the result; otherwise the flag
            ' names are appended to r as the call left it.
            If UserGetFormattedValue("ServiceType_StartDateOption", r) Then
                Return r
            Else
                ' Each flag is tested with a bitwise And. For example, 5 has bits 1 and 4 set and
                ' gives "Start ASAP And Start Next Term", while 6 gives "Start of Term or Half
                ' Term And Start Next Term".
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when r already has text, so a single flag gives
                    ' just its own name with no leading " And ".
                    If r <> "" Then r += " And "
                    r += "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If r <> "" Then r += " And "
                    r += "Start of Term or Half Term"
                End If
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If r <> "" Then r += " And "
                    r += "Start Next Term"
                End If
                ' A value of 0, or an unlinked service type that reads as 0, sets no flag and
                ' returns an empty string; bits from 8 upward are not tested, so 9 formats as
                ' "Start ASAP".
                Return r
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Column-level visibility has no view-mode rule; the per-option flags below are asked of the
    ''' hook separately.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each start-date option has its own hook key, made of the column name plus an option suffix.
    ''' These option flags ignore ViewMode and show unless the hook says Hide or returns an unnamed
    ''' value.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The same per-option rule, asked under the key ServiceType_StartDateOption_StartNextHalfTerm.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The same per-option rule for StartNextTerm; hiding the column above does not hide this
    ''' option by itself, since each property is checked on its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_StartDateOverrun"
    ''' <summary>
    ''' StartDateOverrun is a Byte with the usual defaults: 1 in design mode and 0 when no service
    ''' type is linked.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.StartDateOverrun
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode rule applies, so a zero overrun is still shown on Insert.
                    Select Case ViewMode
                        Case ViewModeEnum.Insert

                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "LK Field: ServiceType_InvoiceFrequency"
    ''' <summary>
    ''' InvoiceFrequency is a one-character code; the design value "T" makes the formatted text
    ''' "Termly" in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "T"
            Else
                Dim relatedVM = ServiceType_ServiceTypeLK
                ' An unlinked service type returns Nothing, which the formatted and visibility
                ' properties below both handle.
                If relatedVM Is Nothing Then Return Nothing
                Return relatedVM.InvoiceFrequency
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted text maps the code to a word unless UserGetFormattedValue supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted() As String
        Get
            Dim r = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", r) Then
                Return r
            Else
                ' Nothing is handled before the Select, so an unlinked service type gives an empty
                ' string.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    Return ""
                Else
                    ' Only "T" and "Y" have names; any other code, such as "M", formats as an
                    ' empty string.
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            Return "Termly"
                        Case "Y"
                            Return "Yearly"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label() As String
        Get
            Dim r = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", r) Then
                Return r
            Else
                Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Insert
                            ' The Insert rule tests the raw code, not its formatted text: Nothing
                            ' and "" hide the field, but an unknown code such as "M" keeps it
                            ' shown while its formatted text is empty.
                            If ServiceType_InvoiceFrequency = "" Then Return False
                        Case ViewModeEnum.Update

                        Case Else

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Option-level visibility for the Termly choice; like the start-date options it ignores
    ''' ViewMode and depends only on the hook keyed ServiceType_InvoiceFrequency_Termly.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


End Class
