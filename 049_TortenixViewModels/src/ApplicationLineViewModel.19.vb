' Exposes fields of the service type record held in ServiceType_ServiceTypeLK as read-only
' properties of the application line view model, each paired with a Label property and, for all
' but Manager, a Visible property for the view to bind. Value getters return a fixed literal in
' design mode and Nothing when no service type is attached; otherwise they pass the record's field
' through unchanged. Label getters first ask UserGetLabelDsc for a per-field text under the full
' property name, then fall back to EnsembleViewModel.GetTextString with the short field key and
' readable text. Visible getters let UserCodeCheckVisibility force Hide or Show. Under
' DefaultAction they apply a built-in rule that, for text and Guid fields, hides empty values only
' in Update view mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Label for the reply email field. The override key passed to UserGetLabelDsc is the full
    ''' property name, while the fallback key for GetTextString drops the ServiceType_ prefix, so
    ''' the two lookups use different keys.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label() As String
        Get
            ' Initialised to an empty string so the variable has a defined value before it is
            ' handed to UserGetLabelDsc.
            Dim s As String = ""
            ' When UserGetLabelDsc returns True, s is returned as it stands after that call and
            ' the shared text lookup is skipped entirely.
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", s) Then
                ' Fallback path: the short key "ReplyEmail" plus the readable text "Reply Email"
                ' as the second argument.
                s = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the reply email field is shown. The per-field code check is consulted first,
    ''' and its answer settles the result before any data is read.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible() As Boolean
        Get
            ' Uses the same full property name as the label override, so one string identifies the
            ' field in both the label and the visibility checks.
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                ' Hide and Show are final answers that ignore view mode and the field's value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' DefaultAction selects the built-in rule below, which depends on the view mode
                ' and on whether the reply email has content.
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' VB string equality treats Nothing as equal to "", so in Update mode a
                        ' Nothing or empty reply email hides the field, while any non-empty text
                        ' returns True.
                        If Me.ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than Update, the field stays visible even when it is
                        ' empty.
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column EnquiryTelNo of tblServiceType with MaxLength 30.
    ''' The property has no setter, so nothing in this getter applies that length.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' In design mode the lookup object is not touched and a fixed literal is returned, so
            ' the designer has text to render without loaded data.
            If Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"
            ' With no service type attached the result is Nothing. The Visible check below relies
            ' on VB string comparison to treat that as empty.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' Read straight from the lookup object on every access, so the result follows whatever
            ' that record holds at the time of the read.
            Return Me.ServiceType_ServiceTypeLK.EnquiryTelNo
        End Get
    End Property


    ''' <summary>
    ''' Label for the enquiry telephone field. The override is looked up under
    ''' "ServiceType_EnquiryTelNo", and the fallback text is "Enquiry Tel No".
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label() As String
        Get
            ' Empty start value, kept when UserGetLabelDsc reports True without changing it.
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", s) Then
                s = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the enquiry telephone field. It follows the same Hide, Show and DefaultAction
    ''' pattern as the reply email field.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' Reads ServiceType_EnquiryTelNo above. In Update mode, outside design
                        ' mode, a missing service type yields Nothing, which compares equal to ""
                        ' and hides the field. A non-empty number keeps it visible.
                        If Me.ServiceType_EnquiryTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In non-Update modes the field is shown regardless of content.
                        Return True
                    End If
                ' Unrecognised visibility results fall back to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag taken from column OfferDiscountCodes of tblServiceType through the service type
    ''' lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Nothing converted to Boolean is False, so in design mode the flag reads as False.
            If Bootstrapper.isDesignMode Then Return Nothing
            ' A missing service type also reads as False, so callers cannot tell it apart from a
            ' record whose flag is False.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.OfferDiscountCodes
        End Get
    End Property


    ''' <summary>
    ''' Label for the discount codes flag, with fallback text "Offer Discount Codes".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", s) Then
                s = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the discount codes flag. A Boolean has no empty state, so the value is not
    ''' examined here.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    ' Both branches of the view mode test return True, so under DefaultAction the
                    ' flag is shown in Update and every other mode, whether its value is True or
                    ' False.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        Return True
                    Else
                        Return True
                    End If
                ' Only values outside Hide, Show and DefaultAction hide this flag.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from column OfferBursary of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "OfferBursary")>
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            ' Returning Nothing from a Boolean getter yields False, so design mode displays an
            ' unticked value.
            If Bootstrapper.isDesignMode Then Return Nothing
            ' No attached service type gives False as well.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.OfferBursary
        End Get
    End Property


    ''' <summary>
    ''' Label for the bursary flag. The override is checked under "ServiceType_OfferBursary", with
    ''' fallback text "Offer Bursary".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferBursary", s) Then
                s = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the bursary flag. Only the code check can hide it, because DefaultAction
    ''' shows it in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    ' This view mode test does not change the outcome, since both of its branches
                    ' return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from column Require2ndContact of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "Require2ndContact")>
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            ' Design mode gives False through the Nothing-to-Boolean conversion.
            If Bootstrapper.isDesignMode Then Return Nothing
            ' A missing service type likewise gives False, not an error.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.Require2ndContact
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Require 2nd Contact" when no per-field override exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_Require2ndContact", s) Then
                s = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second contact flag. DefaultAction shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    ' Both outcomes are True, so only Hide or an unrecognised result from the code
                    ' check can hide this flag.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid taken from column EmailTemplateApplicationSuccess of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a Guid parsed from a fixed literal, so the result has a value
            ' and the Visible check below shows the field.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Here Nothing is an empty Nullable(Of Guid), unlike the Boolean and Byte properties,
            ' where Nothing turns into False or 0.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' The nullable value is returned as stored on the lookup, so an unset template stays
            ' without a value.
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationSuccess
        End Get
    End Property


    ''' <summary>
    ''' Label for the application success template, with fallback text "Email Template Application
    ''' Success".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the application success template. The emptiness test uses Is Nothing, because
    ''' the value is a nullable Guid rather than text.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' Is Nothing on the nullable Guid is True when it has no value. In Update
                        ' mode an unset template, or no service type, hides the field, and any
                        ' Guid value shows it.
                        If Me.ServiceType_EmailTemplateApplicationSuccess Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Update mode the template field is shown even when no template is
                        ' set.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateWelcomeMessage of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid, so the field counts as set.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no service type the result has no value, which the Visible check treats as
            ' empty.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWelcomeMessage
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Welcome Message".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the welcome message template. It uses the same Update-mode emptiness rule as
    ''' the other template fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a welcome template without a value hides the field.
                        If Me.ServiceType_EmailTemplateWelcomeMessage Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateWithdrawalProcessed of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As System.Nullable(Of System.Guid)
        Get
            ' Design mode skips the lookup and returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No attached service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWithdrawalProcessed
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Withdrawal Processed".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the withdrawal template. Hide and Show from the code check take priority over
    ''' the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a withdrawal template without a value hides the field.
                        ' Any other mode shows it.
                        If Me.ServiceType_EmailTemplateWithdrawalProcessed Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateApplicationAccepted of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid without touching the lookup.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationAccepted
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Application Accepted".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the accepted template, using the Update-mode emptiness rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode an accepted template without a value returns False.
                        If Me.ServiceType_EmailTemplateApplicationAccepted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the tblServiceType column whose name is spelled "Sucesss". The same
    ''' spelling must be kept in the attribute, the lookup member and every key string for the names
    ''' to match.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationForApprovalSucesss
        End Get
    End Property


    ''' <summary>
    ''' Both label keys and the fallback text use the same "Sucesss" spelling as the property name.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label() As String
        Get
            Dim s As String = ""
            ' The override key must match the full property name exactly, including its spelling,
            ' for a per-field label to be found.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the approval template. Its key string must match the property name for
    ''' UserCodeCheckVisibility to apply a per-field rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode an approval template without a value hides the field.
                        If Me.ServiceType_EmailTemplateApplicationForApprovalSucesss Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateApplicationRejected of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateApplicationRejected
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Application Rejected".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the rejected template, following the same rule as the other template fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a rejected template without a value hides the field.
                        If Me.ServiceType_EmailTemplateApplicationRejected Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateWaitingList of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWaitingList
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Waiting List".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the waiting list template.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a waiting list template without a value hides the field.
                        If Me.ServiceType_EmailTemplateWaitingList Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateWaitingListInvitation of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateWaitingListInvitation
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Waiting List Invitation".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invitation template. Hide and Show from the code check override the value
    ''' test.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode an invitation template without a value hides the field.
                        If Me.ServiceType_EmailTemplateWaitingListInvitation Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateStudyOffer of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateStudyOffer
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Study Offer".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the study offer template.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a study offer template without a value hides the field.
                        If Me.ServiceType_EmailTemplateStudyOffer Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column EmailTemplateStudyAccepted of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.EmailTemplateStudyAccepted
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Email Template Study Accepted".
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", s) Then
                s = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the study accepted template.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' In Update mode a study accepted template without a value hides the
                        ' field.
                        If Me.ServiceType_EmailTemplateStudyAccepted Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte count from column DaysEvaluationOffersOpen of tblServiceType. A Byte holds 0 to 255.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' Design mode returns 1, converted explicitly so the literal matches the Byte return
            ' type.
            If Bootstrapper.isDesignMode Then Return CType(1, Byte)
            ' Nothing converted to Byte is 0, so a missing service type reads as 0 days and cannot
            ' be told apart from a stored 0.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            ' The stored byte is returned as is, with no range check of its own.
            Return Me.ServiceType_ServiceTypeLK.DaysEvaluationOffersOpen
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Days Evaluation Offers Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", s) Then
                s = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the evaluation days count. A Byte has no empty state, so the value is not
    ''' tested.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' Both branches return True, so under DefaultAction the count is shown in
                        ' every mode, including when it is 0.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte count from column DaysWaitingListInvitesOpen of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            ' Design mode returns 1 as a Byte.
            If Bootstrapper.isDesignMode Then Return CType(1, Byte)
            ' No service type reads as 0 through the Nothing-to-Byte conversion.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.DaysWaitingListInvitesOpen
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Days Waiting List Invites Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", s) Then
                s = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invite days count. Only the code check can hide it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' The view mode test does not change the result, since both of its
                        ' branches return True.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text from column InviteOpenPeriodText of tblServiceType with MaxLength 200. As a read-only
    ''' property, it does not apply that length here.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Design mode returns a fixed literal instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"
            ' No service type gives Nothing, which the Visible check treats as empty.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.InviteOpenPeriodText
        End Get
    End Property


    ''' <summary>
    ''' Label with fallback text "Invite Open Period Text".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", s) Then
                s = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the invite period text. Text emptiness matters here, as with the reply email
    ''' and telephone fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultAction
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Update Then
                        ' Nothing and "" both compare equal to "" in VB, so in Update mode missing
                        ' or blank text hides the field. Any non-empty text shows it.
                        If Me.ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Update mode the text field is shown even when blank.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from column Manager of tblServiceType.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid without touching the lookup.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No service type gives an empty nullable.
            If Me.ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return Me.ServiceType_ServiceTypeLK.Manager
        End Get
    End Property


    ''' <summary>
    ''' Label for the Manager field. The override key is "ServiceType_Manager", while the fallback
    ''' key and the fallback text are both "Manager".
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Label() As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType_Manager", s) Then
                s = EnsembleViewModel.GetTextString("Manager", "Manager")
            End If
            Return s
        End Get
    End Property

#End Region


End Class
