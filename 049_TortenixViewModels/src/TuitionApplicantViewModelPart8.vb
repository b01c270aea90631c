' Exposes the fields of the applicant's service type lookup, ServiceType_ServiceTypeLK, as
' read-only properties for the view to bind to. Most fields come as a trio. A value getter reads
' the field through a null-conditional, or returns a fixed literal while Bootstrapper.isDesignMode
' is set. A _Label getter asks UserGetLabelDsc first and falls back to
' EnsembleViewModel.GetTextString. A _Visible getter combines UserCodeCheckVisibility with the
' current ViewMode and, for string and Guid? fields, the field's own value. Nothing here writes
' state, so the getters can be read in any order and as often as bindings need.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio
Imports Zendevio.ViewModels
Imports Zendevio.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "LKServiceTypeViewModel Properties"

    ''' <summary>
    ''' Turns the per-field setting from UserCodeCheckVisibility into a Boolean. Collapsed hides the
    ''' field and Visible shows it. Check defers to the view mode and to whether
    ''' ServiceType_TermsAndConditions holds any text; that property is defined in another part of
    ''' this class.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' In Check mode only an Edit view looks at the content, hiding the field when it
                ' is empty. Every other ViewMode shows the field whatever it holds.
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB's string = operator treats Nothing as equal to "", so a null value
                        ' hides the field here just as an empty one does.
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than the three
            ' handled members, so any unexpected setting hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VSEditor binds the property to the FromEmail column of tblServiceType with a 128-character
    ''' limit. The property itself has no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            ' While Bootstrapper.isDesignMode is set, the getter returns a literal naming the
            ' column and never touches ServiceType_ServiceTypeLK.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(FromEmail Value)"
            End If
            ' The ?. operator yields Nothing when no service type lookup is loaded, so callers and
            ' the visibility check below must allow a null string.
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    ''' <summary>
    ''' Resolves the label by passing dsc to UserGetLabelDsc first. Only when that call reports
    ''' False is dsc replaced by EnsembleViewModel.GetTextString, with the bare column name as key
    ''' and the spaced English wording as the second argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim dsc As String = ""
            ' The key given to UserGetLabelDsc carries the ServiceType_ prefix, while the fallback
            ' key on the next line does not. Renaming a field therefore means updating both
            ' strings.
            If Not UserGetLabelDsc("ServiceType_FromEmail", dsc) Then
                dsc = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the terms-and-conditions check. With Check and ViewMode Edit, a
    ''' FromEmail of Nothing or "" gives False and a filled address gives True. With Check in any
    ''' other mode the result is True.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Also covers the case where no lookup record is loaded: the value getter
                        ' then returns Nothing, which compares equal to "".
                        If ServiceType_FromEmail = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ReplyEmail shares the 128-character limit of FromEmail. Both keys of this column name it
    ''' without the ServiceType_ prefix.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            ' The literal returned while Bootstrapper.isDesignMode is set is non-empty, so a
            ' Check-mode Edit view shows this field in that state.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(ReplyEmail Value)"
            End If
            ' Nothing when the lookup is absent. ReplyEmail_Visible then treats that the same as a
            ' blank address.
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    ''' <summary>
    ''' Follows the same override-then-fallback order as the other label getters. Swapping the order
    ''' would let the built-in text win over whatever UserGetLabelDsc supplies.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", dsc) Then
                dsc = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Trace: Check, Edit and "" give False. Check, Edit and a filled address give True. Check in a
    ''' non-Edit mode gives True. Collapsed gives False whatever the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If ServiceType_ReplyEmail = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EnquiryTelNo is held as text with a 30-character limit, so any digits, spaces or symbols
    ''' pass through unchanged.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' Returned without reading the lookup while Bootstrapper.isDesignMode is set.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If
            ' Returns the lookup's EnquiryTelNo text, or Nothing when ServiceType_ServiceTypeLK is
            ' not loaded.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim dsc As String = ""
            ' A True result from UserGetLabelDsc keeps whatever dsc holds after the call, and
            ' GetTextString is not called.
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hides the telephone field in a Check-mode Edit view when the number is blank or null.
    ''' Otherwise it follows the Collapsed and Visible settings directly.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If ServiceType_EnquiryTelNo = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First of the Boolean columns in this region. Returns False while Bootstrapper.isDesignMode
    ''' is set.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' Short-circuits before the lookup is read, so this getter does not need
            ' ServiceType_ServiceTypeLK while Bootstrapper.isDesignMode is set.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    ''' <summary>
    ''' Fallback wording for this field is "Offer Discount Codes", used only when UserGetLabelDsc
    ''' reports False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", dsc) Then
                dsc = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no content test. Check yields True in Edit mode and in every other mode,
    ''' so only Collapsed or an unhandled setting hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' Both the Edit branch and the following line return True, so ViewMode does
                    ' not affect the result for this field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean column OfferBursary of tblServiceType, with no MaxLength since it is not text.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferBursary")>
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Reads OfferBursary through the null-conditional, like the other lookup-backed
            ' getters.
            Return ServiceType_ServiceTypeLK?.OfferBursary
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferBursary_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferBursary", dsc) Then
                dsc = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Visible unless UserCodeCheckVisibility returns Collapsed or a value outside the three
    ''' handled cases. A False value does not hide the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean column Require2ndContact. Returns False while Bootstrapper.isDesignMode is set.
    ''' </summary>
    <VSEditor("tblServiceType", "Require2ndContact")>
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Return ServiceType_ServiceTypeLK?.Require2ndContact
        End Get
    End Property

    Public ReadOnly Property ServiceType_Require2ndContact_Label As String
        Get
            Dim dsc As String = ""
            ' If UserGetLabelDsc reports False, the label falls back to GetTextString with the key
            ' "Require2ndContact".
            If Not UserGetLabelDsc("ServiceType_Require2ndContact", dsc) Then
                dsc = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule as OfferBursary: Check gives True whatever the ViewMode, so a
    ''' True or False setting never changes visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First of the nullable Guid columns. While Bootstrapper.isDesignMode is set, the getter
    ''' returns the Guid parsed from a fixed literal instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing both when the lookup is not loaded and when it holds no value for this
            ' column. Callers cannot tell these two cases apart.
            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationSuccess
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
        Get
            Dim dsc As String = ""
            ' Override key for UserGetLabelDsc. The fallback text passed to GetTextString is the
            ' column name split into words.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' For Guid? fields the Check/Edit test is HasValue rather than an empty-string test. Either an
    ''' unset column or an unloaded lookup hides the field in an Edit view.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' HasValue is False for the Nothing produced by the ?. operator, so this
                        ' branch also covers a missing ServiceType_ServiceTypeLK.
                        If Not ServiceType_EmailTemplateApplicationSuccess.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateWelcomeMessage, read through the same design-mode guard as
    ''' the other Guid fields.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns the lookup's EmailTemplateWelcomeMessage, or Nothing when there is no lookup
            ' or no stored value.
            Return ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Trace: Check with ViewMode Edit and no value gives False. Check with Edit and any Guid gives
    ''' True. Check in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateWelcomeMessage.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateWithdrawalProcessed. Visibility and label follow the
    ''' pattern of the other template fields.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
        Get
            Dim dsc As String = ""
            ' Override key for UserGetLabelDsc. "Email Template Withdrawal Processed" is used only
            ' when no override is found.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every non-Edit mode under Check. In Edit mode it is hidden until
    ''' ServiceType_EmailTemplateWithdrawalProcessed has a value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateWithdrawalProcessed.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateApplicationAccepted of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A null-conditional read keeps this getter from throwing when
            ' ServiceType_ServiceTypeLK is Nothing.
            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue-based rule as the other nullable Guid fields in this region.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateApplicationAccepted.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The name EmailTemplateApplicationForApprovalSucesss appears verbatim in the attribute, the
    ''' lookup member and every string key below. A rename has to change all of them together, or
    ''' the override and visibility lookups stop matching.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reads the lookup member with this exact spelling. Nothing is returned when the
            ' lookup is not loaded.
            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim dsc As String = ""
            ' This key must match the spelling that UserGetLabelDsc is configured with, or the
            ' override is skipped and the fallback wording is shown.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            ' This key for UserCodeCheckVisibility repeats the property name exactly, like the
            ' keys of every other field here.
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateApplicationRejected, returning a fixed parsed Guid while
    ''' Bootstrapper.isDesignMode is set.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Check, an Edit view hides this field when ServiceType_EmailTemplateApplicationRejected
    ''' is Nothing. All other views show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateApplicationRejected.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateWaitingList.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingList
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim dsc As String = ""
            ' The fallback key "EmailTemplateWaitingList" is also the start of the next field's
            ' key, but the two are passed to GetTextString as separate strings.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue rule as the other template fields: it matters only when
    ''' UserCodeCheckVisibility returns Check and ViewMode is Edit.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateWaitingList.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateWaitingListInvitation. The getter follows the same
    ''' guard-then-read order as its neighbours.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when ServiceType_ServiceTypeLK is not loaded.
            Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' An Edit view in Check mode shows this field only when the lookup holds an invitation
    ''' template value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateWaitingListInvitation.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateStudyOffer.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim dsc As String = ""
            ' Override first, then GetTextString with "Email Template Study Offer" as the second
            ' argument.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in a Check-mode Edit view when no value is set. Otherwise it follows the Collapsed
    ''' and Visible settings.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateStudyOffer.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column EmailTemplateStudyAccepted, the last Guid field in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", dsc) Then
                dsc = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Trace: Collapsed gives False. Visible gives True. Check with Edit gives
    ''' ServiceType_EmailTemplateStudyAccepted.HasValue. Check in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not ServiceType_EmailTemplateStudyAccepted.HasValue Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte column, so the value lies from 0 to 255. Returns 1 while Bootstrapper.isDesignMode is
    ''' set.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' Reads DaysEvaluationOffersOpen through the null-conditional before returning it as a
            ' Byte.
            Return ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim dsc As String = ""
            ' If UserGetLabelDsc reports False, the label falls back to GetTextString with "Days
            ' Evaluation Offers Open".
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", dsc) Then
                dsc = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields have no content test, so under Check the field is shown in every ViewMode,
    ''' including when the count is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte column DaysWaitingListInvitesOpen, with the same 0 to 255 range and design-mode value
    ''' of 1 as DaysEvaluationOffersOpen.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Return ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim dsc As String = ""
            ' Override key carries the ServiceType_ prefix. The fallback key passed to
            ' GetTextString is the bare column name.
            If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", dsc) Then
                dsc = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Shown unless UserCodeCheckVisibility returns Collapsed or an unhandled value. The Edit
    ''' branch and the other branch both return True.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text column InviteOpenPeriodText with a 200-character limit, the largest MaxLength in this
    ''' region.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' Returned while Bootstrapper.isDesignMode is set, without reading the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            End If
            ' Nothing when ServiceType_ServiceTypeLK is not loaded, like the other string fields
            ' here.
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

#End Region

End Class
