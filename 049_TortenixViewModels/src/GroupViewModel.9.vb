' Exposes the fields of the group's linked service-type record as read-only view-model properties.
' The fields are read through ServiceType_ServiceTypeLK. Each field comes as a trio: a value
' property, a _Label property and a _Visible property, which a view binds together by shared name
' prefix. Value getters return fixed placeholders in design mode and otherwise read the lookup
' with null-conditional access, so a missing lookup yields Nothing, False or 0 rather than an
' exception. Labels and visibility first ask user-code hooks keyed by the property name, and only
' fall back to built-in text and default rules when the hook defers.
Imports System.ComponentModel.DataAnnotations
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of GroupModel)

#Region "Lookup Methods..."

#Region "ServiceTypeViewModel..."

    ''' <summary>
    ''' Visibility for the reply email field, which is read from a ServiceType_ReplyEmail value that
    ''' is declared elsewhere in the partial class. It follows the same three-way decision as every
    ''' other _Visible getter in this region.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            ' The string passed here must match the property name exactly, since user code
            ' recognises the field by this key. Renaming the property without changing the string
            ' would silently stop any custom visibility rule from applying.
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                ' DefaultLogic means the hook leaves the decision to the view model. Empty values
                ' are hidden only in read-only mode, so an editable form still shows a blank field
                ' for the user to fill.
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In VB, comparing a Nothing string to "" with = gives True. A missing
                        ' lookup record or a null column therefore hides the field in read-only
                        ' mode, just as an empty string does.
                        If ServiceType_ReplyEmail = "" Then Return False
                        Return True

                    End If

                    Return True

                ' Any enum value other than Hidden, Visible or DefaultLogic hides the field, so a
                ' new visibility option added to the enum stays hidden here until this Select
                ' handles it.
                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' The attribute ties the property to column EnquiryTelNo of tblServiceType and carries a
    ''' MaxLength of 30 for the editor. The property itself has no setter, so the length applies to
    ''' whatever editor reads the attribute, not to this getter.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            ' In design mode, a literal placeholder is returned so layouts show sample text
            ' without a loaded record or a data connection.
            If Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"

            ' The ?. operator returns Nothing when no service type is linked, and String can hold
            ' Nothing, so no fallback value is needed here, unlike the Boolean and Byte fields.
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo

        End Get

    End Property

    ''' <summary>
    ''' Caption for the enquiry telephone field. Like every _Label getter here, it lets user code
    ''' override the text before falling back to the shared text lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim s As String = ""

            ' s starts as "", and the override text is returned as it stands after the call only
            ' when UserGetLabelDsc returns True. Otherwise EnsembleViewModel.GetTextString is
            ' asked with the bare column name and a spaced caption, so the hook key carries the
            ' ServiceType_ prefix but the text key does not.
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", s) = False Then s = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Same rule as the reply email field. For example, in read-only mode with EnquiryTelNo
    ''' Nothing, the DefaultLogic branch reaches the empty check, finds Nothing = "" True, and
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' This calls the value getter above, so in design mode the placeholder
                        ' text is non-empty and the field always shows.
                        If ServiceType_EnquiryTelNo = "" Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Boolean flag from the service type. Because a Boolean has no empty state, its visibility
    ''' getter below has no value test.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' ?. on a Boolean member yields Boolean?, and the two-argument If turns Nothing into
            ' False. With no linked service type, the flag therefore reads False instead of
            ' throwing.
            Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)

        End Get

    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", s) = False Then s = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' For Boolean and Byte fields, both the read-only branch and the fall-through return True.
    ''' Under DefaultLogic these fields are therefore visible in every view mode, including when the
    ''' value is False or 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    ' The read-only test here does not change the result. Only the user-code hook
                    ' can hide this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Bursary flag, read from the lookup with the same False fallback and the same design-mode
    ''' False as the discount-codes flag.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferBursary")>
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A null lookup gives False, so a group with no service type looks the same as one
            ' whose service type does not offer a bursary.
            Return If(ServiceType_ServiceTypeLK?.OfferBursary, False)

        End Get

    End Property

    Public ReadOnly Property ServiceType_OfferBursary_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_OfferBursary", s) = False Then s = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Visible unless user code returns Hidden or an unhandled enum value, since DefaultLogic
    ''' returns True whatever the view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Second-contact requirement flag. It is read-only in this view model, so changing it has to
    ''' go through the service type record itself.
    ''' </summary>
    <VSEditor("tblServiceType", "Require2ndContact")>
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            Return If(ServiceType_ServiceTypeLK?.Require2ndContact, False)

        End Get

    End Property

    ''' <summary>
    ''' Falls back to the caption text "Require 2nd Contact" keyed by "Require2ndContact" when user
    ''' code supplies no label.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_Require2ndContact", s) = False Then s = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' As with the other flags, the value is never consulted, so a False requirement still shows
    ''' under DefaultLogic.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid reference to an email template. Nothing means no template is set, and that is
    ''' the empty state the visibility getter tests for.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
        Get
            ' In design mode a fixed, non-Nothing Guid is returned, so the matching _Visible
            ' getter treats the field as filled even in read-only mode.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Guid? accepts the Nothing from ?. directly, so a missing lookup and a null column
            ' give the same Nothing result.
            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationSuccess

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Same rule as the text fields, but the empty test is Is Nothing. For example, ViewMode
    ''' ReadOnly with no template returns False, while any other view mode returns True.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Only Nothing counts as empty here. Any non-Nothing Guid, whatever its
                        ' value, makes the field visible.
                        If ServiceType_EmailTemplateApplicationSuccess Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Welcome-message template reference. It follows the same pattern as the other email template
    ''' Guids: a placeholder in design mode, and Nothing when unlinked.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Hidden in read-only mode only when the welcome template is Nothing. It is shown in any other
    ''' mode, or when user code returns Visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateWelcomeMessage Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Withdrawal-processed template reference, read straight from the lookup with no fallback
    ''' value.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' The same hook key convention applies: the string must equal the property name for user
    ''' overrides to match.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateWithdrawalProcessed Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Accepted-application template reference.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Read-only forms hide this field when no accepted-application template is set, and editable
    ''' forms always show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateApplicationAccepted Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' The column, property and hook key all use the same spelling. The attribute's column name and
    ''' the lookup member must stay in step with the model if either is renamed.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' The hook key repeats the property name's spelling exactly. A corrected spelling in only one
    ''' place would break the match with user code.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateApplicationForApprovalSucesss Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Rejected-application template reference.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Under DefaultLogic the result depends on both the view mode and whether the template Guid is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateApplicationRejected Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Waiting-list template reference.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingList

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Hidden in read-only mode when the waiting-list template is Nothing, and shown otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateWaitingList Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Waiting-list invitation template reference, a Guid? like the other template fields.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Visibility follows the same Nothing test as the waiting-list template, but it is keyed
    ''' separately, so user code can treat the two fields differently.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateWaitingListInvitation Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Study-offer template reference.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Hidden only for a read-only view with no study-offer template, unless user code decides
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateStudyOffer Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Study-accepted template reference, the last of the email template Guids in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted

        End Get

    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", s) = False Then s = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Same Nothing test as the other template fields, applied to the study-accepted template.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If ServiceType_EmailTemplateStudyAccepted Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Day count stored as a Byte, so the value runs from 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' The design-time sample is 1, so a designer sees a non-zero count.
            If Bootstrapper.isDesignMode Then Return 1

            ' CByte(0) is needed so that both If operands are Byte. With no linked service type,
            ' the count reads 0, the same as a stored zero.
            Return If(ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen, CByte(0))

        End Get

    End Property

    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", s) = False Then s = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Like the flags, the number is never checked. A count of 0 stays visible under DefaultLogic
    ''' in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    ' This branch returns the same True as the line after it, so the view mode has
                    ' no effect here.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Waiting-list invite window in days, with the same Byte range and the same 0 fallback as the
    ''' evaluation-offer count.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1

            ' A missing lookup yields 0 through the If fallback rather than a nullable Byte, so
            ' callers cannot tell "unset" apart from zero.
            Return If(ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen, CByte(0))

        End Get

    End Property

    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", s) = False Then s = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Always visible under DefaultLogic. Only a Hidden or an unhandled value from user code hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then Return True

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Free-text field limited to 200 characters through the editor attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' The design-time placeholder is non-empty, so this field shows in read-only design
            ' previews.
            If Bootstrapper.isDesignMode Then Return "(InviteOpenPeriodText Value)"

            ' Returns Nothing when no service type is linked, and the visibility check below
            ' treats that the same as "".
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText

        End Get

    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", s) = False Then s = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' Text-field rule again: hidden only in read-only mode when the text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The VB string = treats Nothing as equal to "". For example, a null
                        ' InviteOpenPeriodText in a read-only view returns False here.
                        If ServiceType_InviteOpenPeriodText = "" Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    Return False

            End Select


        End Get

    End Property

    ''' <summary>
    ''' Reference to the service type's manager, held as a nullable Guid. The view model exposes
    ''' only the Guid, not any record it refers to.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            ' Design mode returns a fixed, non-Nothing Guid, so the manager field counts as set in
            ' previews.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when either the lookup or its Manager column is empty.
            Return ServiceType_ServiceTypeLK?.Manager

        End Get

    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim s As String = ""

            If UserGetLabelDsc("ServiceType_Manager", s) = False Then s = EnsembleViewModel.GetTextString("Manager", "Manager")

            Return s

        End Get

    End Property

    ''' <summary>
    ''' The last field in the region uses the same Nothing-based rule as the email template
    ''' references.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A manager Guid of Nothing hides the field only in a read-only view, and
                        ' editable views keep it shown for selection.
                        If ServiceType_Manager Is Nothing Then Return False
                        Return True

                    End If

                    Return True

                Case Else
                    ' An unrecognised visibility value hides the manager field, matching the Case
                    ' Else branch in every other _Visible getter here.
                    Return False

            End Select


        End Get

    End Property

#End Region

#End Region

End Class
