' Exposes the study's linked service-type record to a record card as read-only properties, reading
' each value through ServiceType_ServiceTypeLK. Each column gets a value getter, a _Label caption
' and, for most columns, a _Visible flag; BookingType also has a _Formatted text. Value getters
' return fixed values when Bootstrapper.isDesignMode is set. Otherwise they read the lookup
' through a null-conditional, so a missing service type gives Nothing for the Guid? and String
' columns. Labels, visibility and formatting first ask the user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and use the built-in text and rules only when a
' hook declines. Each _Visible getter calls its value getter, so reading visibility also reads the
' lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class StudyViewModel
    Inherits RecordCardBaseViewModel(Of StudyModel)


    ''' <summary>
    ''' The attribute names the tblServiceType column, and the getter below reads the lookup member
    ''' with the same name, so the two must be renamed together.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            ' Design mode is tested before the lookup is touched, so the designer gets a fixed
            ' Guid and ServiceType_ServiceTypeLK is never read there.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. yields Nothing when no service type is linked, so callers get a Guid? without
                ' a value instead of an exception; the _Visible getter checks exactly that through
                ' HasValue.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
        Get
            ' text starts as "" so the caption is defined even if the hook returns False without
            ' writing to it.
            Dim text As String = ""
            ' UserGetLabelDsc is keyed by the full prefixed property name and returns True when it
            ' supplied a caption in text; only a False result falls through to the built-in text.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", text) Then
                ' The fallback looks the caption up by the bare column name, without the
                ' ServiceType_ prefix, and the second argument is the default caption passed in.
                text = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            ' The hook decides first: HideControl and ShowControl force the result,
            ' UseDefaultLogic runs the rule below, and any other value hides the field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Only View mode hides an empty value; in every other mode the field is shown.
                    ' Example: ViewMode View with no linked service type gives HasValue False and
                    ' so False, while the same record in another mode gives True.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateWelcomeMessage.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            ' Same design-mode short-circuit as the welcome-message template: a fixed Guid, and no
            ' lookup read.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Nothing from an unset lookup passes straight through to callers and to the
                ' visibility test below.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
        Get
            Dim text As String = ""
            ' An override must be registered under ServiceType_EmailTemplateWithdrawalProcessed;
            ' the bare name is used only for the fallback text lookup.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            ' The hook key matches the label key, so one prefixed name controls both the caption
            ' and the visibility override for this field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Example: View mode with a template Guid set gives True; View mode with the
                    ' lookup unset gives False.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateWithdrawalProcessed.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            ' Each template column repeats this pattern, so a change to the design-mode value has
            ' to be made in every getter.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the application-accepted template reference; no value when the lookup is
                ' unset.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            Dim text As String = ""
            ' A True from the hook wins even if it leaves text as "", which gives an empty caption
            ' instead of the default.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            ' Any enum value other than the three handled ones falls to Case Else and hides the
            ' field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Default logic: hidden only when in View mode and no template is referenced.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateApplicationAccepted.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The column is spelled Sucesss, and the attribute, lookup member, hook keys and text key all
    ''' use that spelling, so they only match one another if it is kept.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing propagates through ?. when the service type is absent.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim text As String = ""
            ' Override key for this caption, with the same three-s spelling as the property.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", text) Then
                ' The default caption keeps the column's spelling word by word.
                text = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            ' Visibility override key; it must match the property name exactly, spelling included.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Example: in View mode a missing template hides the field; in any other mode
                    ' it shows.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            ' Fixed Guid in design mode, with no lookup access.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Rejected-application template reference, read from the linked service type.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim text As String = ""
            ' Override key for the rejected-template caption.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", text) Then
                ' Fallback caption looked up under the bare column name.
                text = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            ' The forced results come from the hook; the default rule runs only for
            ' UseDefaultLogic.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Hidden only in View mode when HasValue is False.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateApplicationRejected.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            ' Design mode returns the fixed Guid, so this getter never reads the lookup at design
            ' time.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Waiting-list template reference; no value without a linked service type.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWaitingList
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim text As String = ""
            ' Caption override key for the waiting-list template.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            ' Visibility override key, identical to the label key.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Example: View mode with a referenced template gives True; View mode without
                    ' one gives False.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateWaitingList.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            ' Same short-circuit as the other template getters.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Invitation template reference, as Guid?, taken from the lookup.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim text As String = ""
            ' The hook gets the prefixed name; the fallback text key drops the prefix.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            ' Override first, then the default rule.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' A missing invitation template is hidden only while viewing.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateWaitingListInvitation.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            ' Design mode gives a fixed Guid.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Study-offer template reference; Nothing when the lookup is unset.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim text As String = ""
            ' Override key for the study-offer caption.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            ' Visibility override key for the study-offer template.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' View mode with no template gives False; any other mode gives True.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateStudyOffer.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            ' Fixed Guid in design mode.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Study-accepted template reference from the lookup.
                Return Me.ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim text As String = ""
            ' Caption override key.
            If Not Me.UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", text) Then
                text = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            ' Visibility override key.
            Select Case Me.UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Hidden in View mode when no template is referenced.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_EmailTemplateStudyAccepted.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte column; unlike the template columns, the property type is not nullable.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    ReadOnly Property ServiceType_DaysEvaluationOffersOpen As System.Byte
        Get
            ' Design mode returns 1 here rather than a Guid.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' The null-conditional read is typed Byte? and is narrowed to the Byte return type
                ' by VB's implicit conversion.
                Return Me.ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim text As String = ""
            ' Caption override key for the days value.
            If Not Me.UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", text) Then
                text = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            ' The hook can still force the field hidden or shown.
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Default logic applies no value test in any mode, because a Byte always has a
                    ' value; the field is shown in View mode as well.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As System.Byte
        Get
            ' Design mode returns 1, like the other days column.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Byte? from ?. is narrowed to Byte on return.
                Return Me.ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim text As String = ""
            ' Override key for the invites-open caption.
            If Not Me.UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", text) Then
                text = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            ' Visibility override key; only HideControl or an unknown value hides this field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' As with the other days column, default logic shows the field in every mode.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the only column in this part that passes MaxLength:=200 to the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Design mode returns a literal naming the column, so text fields show readable
            ' content.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                ' String result: Nothing when no service type is linked, otherwise the stored
                ' text.
                Return Me.ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim text As String = ""
            ' Override key for the invite-period caption.
            If Not Me.UserGetLabelDsc("ServiceType_InviteOpenPeriodText", text) Then
                text = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            ' Visibility override key for the invite-period text.
            Select Case Me.UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB's = treats Nothing and "" as equal, so in View mode both an unset
                        ' lookup and blank text hide the field; for example "30 days" is shown and
                        ' Nothing is hidden.
                        If Me.ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Manager")>
    ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Design mode returns the fixed Guid.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Manager reference, as Guid?, taken from the service type.
                Return Me.ServiceType_ServiceTypeLK?.Manager
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim text As String = ""
            ' Override key for the manager caption.
            If Not Me.UserGetLabelDsc("ServiceType_Manager", text) Then
                ' The fallback key is the bare word Manager, so the caption comes from whatever
                ' text is registered under that key, with Manager as the default.
                text = EnsembleViewModel.GetTextString("Manager", "Manager")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            ' Visibility override key for the manager reference.
            Select Case Me.UserCodeCheckVisibility("ServiceType_Manager")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' View mode hides the field when no manager is referenced.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_Manager.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AssistantManager")>
    ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            ' Design mode returns the fixed Guid.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Assistant-manager reference; Nothing when the lookup is unset.
                Return Me.ServiceType_ServiceTypeLK?.AssistantManager
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim text As String = ""
            ' Caption override key.
            If Not Me.UserGetLabelDsc("ServiceType_AssistantManager", text) Then
                text = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            ' Visibility override key.
            Select Case Me.UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Same rule as Manager: hidden only when viewing with no value.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Not Me.ServiceType_AssistantManager.HasValue Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Int32 code column; _Formatted and _Visible below both read it.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    ReadOnly Property ServiceType_BookingType As System.Int32
        Get
            ' Design mode returns code 0, which _Formatted shows as Individual.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' Int32? from ?. is narrowed to the Int32 return type.
                Return Me.ServiceType_ServiceTypeLK?.BookingType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the booking code into display text, separately from the caption in _Label.
    ''' </summary>
    ReadOnly Property ServiceType_BookingType_Formatted As String
        Get
            Dim text As String = ""
            ' UserGetFormattedValue can supply the display text; the built-in mapping runs only
            ' when it returns False.
            If Not Me.UserGetFormattedValue("ServiceType_BookingType", text) Then
                ' Codes 0, 1 and 2 become Individual, Groups and List, and any other code becomes
                ' "". Example: 1 gives "Groups", 7 gives "". These strings are fixed and do not go
                ' through GetTextString.
                Select Case Me.ServiceType_BookingType
                    Case 0
                        text = "Individual"
                    Case 1
                        text = "Groups"
                    Case 2
                        text = "List"
                    Case Else
                        text = ""
                End Select

            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_BookingType_Label As String
        Get
            Dim text As String = ""
            ' Caption override key for the booking type.
            If Not Me.UserGetLabelDsc("ServiceType_BookingType", text) Then
                text = EnsembleViewModel.GetTextString("BookingType", "Booking Type")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_BookingType_Visible As Boolean
        Get
            ' Visibility override key for the booking type.
            Select Case Me.UserCodeCheckVisibility("ServiceType_BookingType")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode code 0 counts as empty and hides the field, even though
                        ' _Formatted would show it as Individual. For example, 0 is hidden and 2
                        ' is shown as List.
                        If Me.ServiceType_BookingType = 0 Then
                            Return False
                        End If

                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestMedicalNotes")>
    ReadOnly Property ServiceType_RequestMedicalNotes As System.Boolean
        Get
            ' Design mode returns False for this flag.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Boolean? from ?. is narrowed to the Boolean return type.
                Return Me.ServiceType_ServiceTypeLK?.RequestMedicalNotes
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_RequestMedicalNotes_Label As String
        Get
            Dim text As String = ""
            ' Override key for the medical-notes caption.
            If Not Me.UserGetLabelDsc("ServiceType_RequestMedicalNotes", text) Then
                text = EnsembleViewModel.GetTextString("RequestMedicalNotes", "Request Medical Notes")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_RequestMedicalNotes_Visible As Boolean
        Get
            ' Only the hook can hide this flag, by returning HideControl or an unknown value.
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestMedicalNotes")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' A Boolean has no empty state, so default logic shows the flag in every mode,
                    ' whether it is True or False.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestSpecialAccess")>
    ReadOnly Property ServiceType_RequestSpecialAccess As System.Boolean
        Get
            ' Design mode returns False.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Special-access flag read from the service type.
                Return Me.ServiceType_ServiceTypeLK?.RequestSpecialAccess
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_RequestSpecialAccess_Label As String
        Get
            Dim text As String = ""
            ' Caption override key.
            If Not Me.UserGetLabelDsc("ServiceType_RequestSpecialAccess", text) Then
                text = EnsembleViewModel.GetTextString("RequestSpecialAccess", "Request Special Access")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_RequestSpecialAccess_Visible As Boolean
        Get
            ' The hook result alone decides whether this flag is hidden.
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestSpecialAccess")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Default logic shows the flag in every mode.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestPupilConsents")>
    ReadOnly Property ServiceType_RequestPupilConsents As System.Boolean
        Get
            ' Design mode returns False.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Pupil-consents flag read from the lookup.
                Return Me.ServiceType_ServiceTypeLK?.RequestPupilConsents
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_RequestPupilConsents_Label As String
        Get
            Dim text As String = ""
            ' Caption override key.
            If Not Me.UserGetLabelDsc("ServiceType_RequestPupilConsents", text) Then
                text = EnsembleViewModel.GetTextString("RequestPupilConsents", "Request Pupil Consents")
            End If
            Return text
        End Get
    End Property

    ReadOnly Property ServiceType_RequestPupilConsents_Visible As Boolean
        Get
            ' Visibility override key.
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestPupilConsents")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.UseDefaultLogic
                    ' Shown in every mode under default logic.
                    If Me.ViewMode = ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestShareInfo")>
    ReadOnly Property ServiceType_RequestShareInfo As System.Boolean
        Get
            ' Design mode returns False.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Share-info flag read from the linked service type.
                Return Me.ServiceType_ServiceTypeLK?.RequestShareInfo
            End If
        End Get
    End Property


    ReadOnly Property ServiceType_RequestShareInfo_Label As String
        Get
            Dim text As String = ""
            ' If UserGetLabelDsc declines, the caption is looked up by the bare column name, with
            ' Request Share Info as the default.
            If Not Me.UserGetLabelDsc("ServiceType_RequestShareInfo", text) Then
                text = EnsembleViewModel.GetTextString("RequestShareInfo", "Request Share Info")
            End If
            Return text
        End Get
    End Property


End Class
