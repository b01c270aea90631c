' Exposes read-only fields of the service-type record linked to a hire as bindable properties,
' each with a label and a visibility flag. Every value getter reads one member of
' ServiceType_ServiceTypeLK through a null-conditional access and falls back to False, 0 or
' Nothing when no record is loaded. While Bootstrapper.isDesignMode is set, the getters return
' fixed literals instead and never touch the lookup. Label getters try UserGetLabelDsc first and
' otherwise ask EnsembleViewModel.GetTextString. Visibility getters let UserCodeCheckVisibility
' decide; only on UseDefault do they look at ViewMode and, for nullable or text fields, whether a
' value is present.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Collections and Lookups"

#End Region

#Region "Conditional Enabling"

#End Region

#Region "Conditional Visibility"

#End Region

#Region "Computed Fields"

    ''' <summary>
    ''' Visibility for the enquiry telephone number. It has no value getter in this file; the
    ''' View-mode check reads ServiceType_EnquiryTelNo as a String.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            ' The key passed here is the full property name including the "ServiceType_" prefix,
            ' and the same pattern holds for every _Visible getter below. Only the three listed
            ' enum members can produce True.
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' UseDefault is the only branch that looks at the current record, so what the form
                ' shows depends on ViewMode and the field's content.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In View mode the field is hidden when there is nothing to show. In any other
                    ' mode it stays visible, so an empty number can still be entered or seen as
                    ' blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's "=" on strings treats Nothing as equal to "", so this also hides
                        ' the field when the value is Nothing. For example, no loaded lookup gives
                        ' Nothing, which counts as empty here, so the getter returns False.
                        If ServiceType_EnquiryTelNo = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any enum member other than Hide, Show or UseDefault hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the table and column strings "tblServiceType" and
    ''' "OfferDiscountCodes". It carries no setter, so edits cannot flow back through this property.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            ' The design-mode branch returns before the lookup is read, so no record or data
            ' access is needed to render the property.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' "?." turns the Boolean member into a nullable result that is Nothing when
                ' ServiceType_ServiceTypeLK is Nothing. If(...) then maps that case to False, so
                ' callers always get a plain Boolean.
                Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label text comes either from UserGetLabelDsc's output argument or from a text-table
    ''' lookup with an English default.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            ' c starts as "", and that value is returned if UserGetLabelDsc reports success
            ' without filling it.
            Dim c As String = ""
            ' The override lookup uses the prefixed key "ServiceType_OfferDiscountCodes", while
            ' the fallback uses the bare column key "OfferDiscountCodes". An override therefore
            ' has to be registered under the prefixed name to take effect.
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", c) Then c = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean field. A Boolean always has a value, so there is no emptiness test
    ''' in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both the View-mode line and the line after it return True. UseDefault
                    ' therefore shows this field in every view mode, and only Hide or an unknown
                    ' member hides it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same pattern as OfferDiscountCodes, bound to the "OfferBursary" column.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferBursary")>
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' This yields False both when the lookup is missing and when the record's flag is
                ' False. The two cases cannot be told apart from this property.
                Return If(ServiceType_ServiceTypeLK?.OfferBursary, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferBursary_Label As String
        Get
            Dim c As String = ""
            ' The fallback text key is "OfferBursary" with the default caption "Offer Bursary";
            ' the override key keeps the "ServiceType_" prefix.
            If Not UserGetLabelDsc("ServiceType_OfferBursary", c) Then c = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the same rules as the other Boolean fields: Hide gives False, Show gives
    ''' True, UseDefault gives True, and any other member gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The ViewMode test here does not change the result, because both outcomes are
                    ' True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field bound to the "Require2ndContact" column, read-only like the rest of this
    ''' region.
    ''' </summary>
    <VSEditor("tblServiceType", "Require2ndContact")>
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            ' In design mode the getter returns False without reading the lookup.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing ServiceType_ServiceTypeLK makes this False, the same as a record that
                ' does not require a second contact.
                Return If(ServiceType_ServiceTypeLK?.Require2ndContact, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Require2ndContact_Label As String
        Get
            Dim c As String = ""
            ' If UserGetLabelDsc returns False, the caption falls back to GetTextString with key
            ' "Require2ndContact" and default "Require 2nd Contact".
            If Not UserGetLabelDsc("ServiceType_Require2ndContact", c) Then c = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean field, so UseDefault shows it whatever the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' The View-mode branch returns True just like the line after it, so the value
                    ' never influences visibility.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateApplicationSuccess" column. Nothing means
    ''' no template is set or no lookup is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
        Get
            ' In design mode the getter returns a fixed parsed Guid, so HasValue is True and the
            ' matching _Visible getter keeps the field shown.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' No If(...) fallback is used here, so a missing lookup or an unset column both
                ' come back as Nothing rather than a default Guid.
                Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationSuccess
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
        Get
            Dim c As String = ""
            ' The override key is "ServiceType_EmailTemplateApplicationSuccess"; the fallback key
            ' drops the prefix and the default caption spells the name out in words.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid fields use HasValue as their emptiness test in View mode, unlike the Boolean
    ''' fields above.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' This test applies only in View mode. In other modes the field stays visible
                    ' even when no template is set.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both when the lookup is Nothing and when the column is
                        ' empty. Either case hides the field in View mode under UseDefault.
                        If Not ServiceType_EmailTemplateApplicationSuccess.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The same nullable Guid pattern, bound to the "EmailTemplateWelcomeMessage" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when ServiceType_ServiceTypeLK is Nothing, which the
                ' _Visible getter treats as "no template".
                Return ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
        Get
            Dim c As String = ""
            ' The caption falls back to "Email Template Welcome Message" unless UserGetLabelDsc
            ' supplies one.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' With Show the field appears even when no template Guid is present. The HasValue check only
    ''' runs under UseDefault.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under UseDefault an unset template hides the field. For
                        ' example, a lookup whose EmailTemplateWelcomeMessage is Nothing gives
                        ' False.
                        If Not ServiceType_EmailTemplateWelcomeMessage.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateWithdrawalProcessed" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reading the getter each time re-evaluates the null-conditional access, so a
                ' changed lookup reference is picked up on the next read.
                Return ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
        Get
            Dim c As String = ""
            ' The fallback key "EmailTemplateWithdrawalProcessed" is passed without the
            ' "ServiceType_" prefix.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' UseDefault hides the field in View mode only when the getter above has no value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This depends on the value getter returning Nothing rather than an empty
                        ' Guid when nothing is set. The getter never substitutes a default.
                        If Not ServiceType_EmailTemplateWithdrawalProcessed.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateApplicationAccepted" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing for a missing lookup or an unset column.
                Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            Dim c As String = ""
            ' Label resolution follows the same two-step order: override first, then the text
            ' table with the spelled-out default.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the accepted-application template. It is shown in edit modes and in View mode
    ''' only when a Guid is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset template gives False.
                        If Not ServiceType_EmailTemplateApplicationAccepted.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property, column, override key and text key all keep the spelling "Sucesss". Renaming
    ''' any one of them would break the match with the others or with the record member.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The record member is read with the same spelling, so this line depends on the
                ' model keeping that name.
                Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim c As String = ""
            ' The default caption also keeps "Sucesss", so that spelling appears on screen unless
            ' an override or text entry replaces it.
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The visibility override key must also use the "Sucesss" spelling to be matched.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The HasValue check in View mode works exactly as it does for the other
                        ' template fields.
                        If Not ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateApplicationRejected" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when there is no lookup or no template is configured.
                Return ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Email Template Application Rejected".
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show override the value check, and UseDefault applies the View-mode HasValue test.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset rejected template gives False.
                        If Not ServiceType_EmailTemplateApplicationRejected.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateWaitingList" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when ServiceType_ServiceTypeLK is Nothing.
                Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingList
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim c As String = ""
            ' The fallback key is "EmailTemplateWaitingList", and the override key is
            ' "ServiceType_EmailTemplateWaitingList".
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The same visibility rules apply as for the other nullable template fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under UseDefault the field is hidden when the getter yields
                        ' Nothing.
                        If Not ServiceType_EmailTemplateWaitingList.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateWaitingListInvitation" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when no lookup is loaded or the column is unset.
                Return ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim c As String = ""
            ' The default caption is "Email Template Waiting List Invitation".
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility uses the HasValue test in View mode under UseDefault.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset invitation template gives False.
                        If Not ServiceType_EmailTemplateWaitingListInvitation.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateStudyOffer" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when there is no lookup or no template.
                Return ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Email Template Study Offer".
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The same UseDefault rule applies: the field is hidden in View mode when no Guid is set.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset study-offer template gives
                        ' False.
                        If Not ServiceType_EmailTemplateStudyOffer.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field bound to the "EmailTemplateStudyAccepted" column.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing for a missing lookup or an unset column.
                Return ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Email Template Study Accepted".
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", c) Then c = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The nullable-Guid visibility rules apply here too.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset study-accepted template gives
                        ' False.
                        If Not ServiceType_EmailTemplateStudyAccepted.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte day count bound to the "DaysEvaluationOffersOpen" column, so it holds 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            ' The design-mode value is 1, which differs from the runtime fallback of 0. A designer
            ' preview therefore shows 1 even where a live form with no lookup would show 0.
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                ' If(...) unwraps the nullable Byte. For example, a loaded record with 7 gives 7,
                ' and a missing lookup gives CByte(0), so 0 is the same whether the record has 0
                ' or no record is loaded.
                Return If(ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Days Evaluation Offers Open".
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", c) Then c = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' A Byte always has a value, so this field has no emptiness test, and a 0 is still shown in
    ''' View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both outcomes are True, so UseDefault shows the field in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte day count bound to the "DaysWaitingListInvitesOpen" column.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
        Get
            ' In design mode the getter returns 1 without reading the lookup.
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                ' A missing lookup maps to 0 through the If(...) fallback. A record value such as
                ' 14 passes through unchanged.
                Return If(ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Days Waiting List Invites Open".
            If Not UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", c) Then c = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Under UseDefault the field is shown in every view mode, including when the count is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysWaitingListInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=200 is carried only on the attribute. The getter neither trims nor checks the
    ''' length of what it returns.
    ''' </summary>
    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=200)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            ' The design-mode text is a non-empty literal, so the View-mode emptiness check keeps
            ' the field visible in previews.
            If Bootstrapper.isDesignMode Then
                Return "(InviteOpenPeriodText Value)"
            Else
                ' Without an If(...) fallback this returns Nothing when the lookup is missing, so
                ' callers must handle Nothing as well as "".
                Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Invite Open Period Text".
            If Not UserGetLabelDsc("ServiceType_InviteOpenPeriodText", c) Then c = EnsembleViewModel.GetTextString("InviteOpenPeriodText", "Invite Open Period Text")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' A text field uses the same string emptiness test as the enquiry number above.
    ''' </summary>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because VB's "=" treats Nothing as equal to "", a missing lookup and
                        ' blank text both hide the field in View mode under UseDefault.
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
    ''' A nullable Guid bound to the "Manager" column. Nothing means no lookup or no value.
    ''' </summary>
    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when ServiceType_ServiceTypeLK is Nothing.
                Return ServiceType_ServiceTypeLK?.Manager
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim c As String = ""
            ' Both the fallback key and the default caption are "Manager"; the override key is
            ' "ServiceType_Manager".
            If Not UserGetLabelDsc("ServiceType_Manager", c) Then c = EnsembleViewModel.GetTextString("Manager", "Manager")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The View-mode rule hides the field under UseDefault when no Guid is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset manager Guid gives False.
                        If Not ServiceType_Manager.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid bound to the "AssistantManager" column.
    ''' </summary>
    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This returns Nothing when no lookup is loaded or the column is unset.
                Return ServiceType_ServiceTypeLK?.AssistantManager
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim c As String = ""
            ' The fallback caption is "Assistant Manager".
            If Not UserGetLabelDsc("ServiceType_AssistantManager", c) Then c = EnsembleViewModel.GetTextString("AssistantManager", "Assistant Manager")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The same nullable-Guid visibility rules apply as for Manager.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under UseDefault in View mode, an unset assistant manager Guid gives
                        ' False.
                        If Not ServiceType_AssistantManager.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An Integer bound to the "BookingType" column. Unlike the other fields in this region, it has
    ''' no _Label or _Visible companion here.
    ''' </summary>
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As Integer
        Get
            ' In design mode the getter returns 0, the same as the runtime fallback, so a preview
            ' cannot tell a loaded 0 from no record.
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' If(...) turns a missing lookup into 0. For example, a record with BookingType 2
                ' gives 2, and no record gives 0.
                Return If(ServiceType_ServiceTypeLK?.BookingType, 0)
            End If
        End Get
    End Property

#End Region

#Region "Registered Properties"

#End Region

#Region "Commands"

#End Region

#Region "Constructors and Destructors"

#End Region

#Region "Destroy Support"

#End Region

#Region "Dispose Support"

#End Region

End Class
