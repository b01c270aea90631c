' Exposes fields of the related service-type record as read-only properties on this view model,
' and pairs each one with a display label and a visibility flag. Every value getter returns a
' fixed placeholder when Bootstrapper.isDesignMode is set. Otherwise it reads
' ServiceType_ServiceTypeLK once and returns Nothing or False when there is no related record.
' Each _Label getter asks UserGetLabelDsc for text first and only then falls back to
' EnsembleViewModel.GetTextString. Each _Visible getter lets UserCodeCheckVisibility choose Hide,
' Show or BasedOnValue; for string and Guid? fields, BasedOnValue in View mode reads the matching
' value getter, so a value getter and its flag must stay in step. The file declares no fields, so
' every result is recomputed on each read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Three-way visibility rule shared by the _Visible getters that test a string. Hide gives
    ''' False and Show gives True. BasedOnValue hides the field only when ViewMode is View and
    ''' ServiceType_TermsAndConditionsURL is empty; in every other ViewMode it returns True whatever
    ''' the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            ' The key is the full property name, prefix included; if the property is renamed
            ' without changing this string, the visibility lookup no longer matches it.
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' BasedOnValue is the only case that depends on both the current ViewMode and the
                ' field's value.
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's = on strings counts Nothing as equal to "", so a Nothing
                        ' value is hidden here just like an empty string.
                        If ServiceType_TermsAndConditionsURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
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
    ''' Passes through TermsAndConditions, the column named in the VSEditor attribute, with
    ''' MaxLength 10000 declared there; nothing in this file writes the value back.
    ''' </summary>
    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            ' In design mode a readable placeholder is returned and ServiceType_ServiceTypeLK is
            ' never read, so no related record is needed. The placeholder is non-empty, so the
            ' matching _Visible getter shows it under BasedOnValue.
            If Bootstrapper.isDesignMode Then
                Return "(TermsAndConditions Value)"
            Else
                ' The related record is read once into a local, so the null test and the member
                ' read below use the same reference.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    ' With no related record the result is Nothing;
                    ' ServiceType_TermsAndConditions_Visible treats that the same as "".
                    Return Nothing
                Else
                    Return SubModel.TermsAndConditions
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that call returns True; otherwise it comes from
    ''' EnsembleViewModel.GetTextString, called with the column name and a spaced form of it.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            ' Starts as "" before it is handed to UserGetLabelDsc, which may write the override
            ' text into it.
            Dim result As String = ""
            ' The two lookups use different keys: the override check uses
            ' ServiceType_TermsAndConditions, while the text lookup below uses TermsAndConditions
            ' without the prefix.
            If Not UserGetLabelDsc("ServiceType_TermsAndConditions", result) Then
                result = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Worked case: in View mode with no related record, ServiceType_TermsAndConditions returns
    ''' Nothing, Nothing = "" is True, and the field is hidden. With any ViewMode other than View,
    ''' the same field is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The comparison calls the value getter again, so each visibility check
                        ' reads ServiceType_ServiceTypeLK afresh.
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Unhandled enum values hide the field, the same as Hide.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passes through the FromEmail column, with MaxLength 128 declared on VSEditor; the getter
    ''' follows the same design-mode, null-record and member-read path as the other string fields.
    ''' </summary>
    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            ' The design-mode placeholder "(FromEmail Value)" is non-empty, so it also counts as a
            ' value for ServiceType_FromEmail_Visible.
            If Bootstrapper.isDesignMode Then
                Return "(FromEmail Value)"
            Else
                Dim SubModel = ServiceType_ServiceTypeLK
                ' A missing related record gives Nothing rather than "", and callers that
                ' concatenate or measure the string must allow for that.
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.FromEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns False, the label falls back to GetTextString with key FromEmail
    ''' and second argument "From Email".
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim result As String = ""
            ' result is passed into UserGetLabelDsc; when the call returns True, whatever it left
            ' in result is returned unchanged.
            If Not UserGetLabelDsc("ServiceType_FromEmail", result) Then
                result = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for FromEmail: the value is tested only under BasedOnValue in View mode, where an
    ''' empty or missing address hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: a related record whose FromEmail is "" returns False here; a
                        ' record with any non-empty text returns True.
                        If ServiceType_FromEmail = "" Then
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
    ''' Passes through the ReplyEmail column, with MaxLength 128 declared on the attribute; design
    ''' mode returns "(ReplyEmail Value)" and a missing record returns Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                ' A single read of the lookup keeps the null check and the ReplyEmail read on the
                ' same object.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.ReplyEmail
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key is ServiceType_ReplyEmail; the fallback text key is ReplyEmail with "Reply
    ''' Email" as second argument.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ReplyEmail", result) Then
                result = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule, fed by ServiceType_ReplyEmail.
    ''' </summary>
    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both satisfy this test, so a line with no related record
                        ' hides ReplyEmail in View mode.
                        If ServiceType_ReplyEmail = "" Then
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
    ''' Passes through EnquiryTelNo, with the shortest MaxLength in this file, 30; it is kept as a
    ''' string, not a number.
    ''' </summary>
    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EnquiryTelNo Value)"
            Else
                ' The related record is read once and tested for Nothing before EnquiryTelNo is
                ' read from it.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EnquiryTelNo
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key ServiceType_EnquiryTelNo comes first; the fallback uses EnquiryTelNo with
    ''' "Enquiry Tel No".
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EnquiryTelNo", result) Then
                result = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for EnquiryTelNo; in View mode under BasedOnValue an empty or missing number
    ''' hides it, while in other modes it stays visible.
    ''' </summary>
    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EnquiryTelNo = "" Then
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
    ''' Boolean pass-through of OfferDiscountCodes. Design mode and a missing related record both
    ''' return False, so False alone does not show whether a record was found.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The local copy means the member read after the null check uses the reference
                ' that was just tested.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return False
                Else
                    Return SubModel.OfferDiscountCodes
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_OfferDiscountCodes comes first; the fallback uses
    ''' OfferDiscountCodes with "Offer Discount Codes".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferDiscountCodes", result) Then
                result = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this Boolean field both BasedOnValue branches return True, so the value itself never
    ''' affects visibility. Only Hide, or an unhandled enum value, hides it, and a False flag stays
    ''' on screen.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    ' The ViewMode test does not change the result here: View and any other mode
                    ' both give True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Boolean pass-through of OfferBursary, returning False in design mode and when no related
    ''' record exists.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferBursary")>
    Public ReadOnly Property ServiceType_OfferBursary As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The lookup is read once per get, and only its OfferBursary member is used.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return False
                Else
                    Return SubModel.OfferBursary
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_OfferBursary comes first; the fallback uses OfferBursary with
    ''' "Offer Bursary".
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferBursary", result) Then
                result = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under BasedOnValue this always yields True, whatever the Boolean value or ViewMode;
    ''' UserCodeCheckVisibility alone decides whether the field is hidden.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Boolean pass-through of Require2ndContact; False covers a False column value, a missing
    ''' related record and design mode alike.
    ''' </summary>
    <VSEditor("tblServiceType", "Require2ndContact")>
    Public ReadOnly Property ServiceType_Require2ndContact As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' This is the same single-read pattern as the other value getters; SubModel is
                ' never reassigned.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return False
                Else
                    Return SubModel.Require2ndContact
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_Require2ndContact comes first; the fallback uses
    ''' Require2ndContact with "Require 2nd Contact".
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Require2ndContact", result) Then
                result = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, BasedOnValue returns True in both branches, so the field shows
    ''' even when Require2ndContact is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Require2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Nullable Guid pass-through of EmailTemplateApplicationSuccess. Design mode returns a fixed
    ''' parsed Guid, which always has a value; a missing related record returns Nothing, whose
    ''' HasValue is False.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Guid.Parse receives a constant, well-formed literal here, so this branch does
                ' not depend on any data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The related record is read once, then either Nothing or its
                ' EmailTemplateApplicationSuccess value is returned.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateApplicationSuccess
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateApplicationSuccess comes first; the fallback uses
    ''' EmailTemplateApplicationSuccess with a spaced form.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For Guid? fields, BasedOnValue tests HasValue instead of comparing to "". In View mode a
    ''' line with no related record, or a record whose column is empty, hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: with no related record the getter returns Nothing, HasValue is
                        ' False, and this returns False; in design mode the placeholder Guid makes
                        ' HasValue True, so the field shows.
                        If ServiceType_EmailTemplateApplicationSuccess.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateWelcomeMessage, with the same design-mode
    ''' placeholder and null-record path as the other template fields.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The local holds the single lookup result used for both the Nothing test and the
                ' member read.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateWelcomeMessage
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateWelcomeMessage comes first; the fallback uses
    ''' EmailTemplateWelcomeMessage.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the welcome-message template: Hide and Show are absolute, and BasedOnValue
    ''' hides the field only in View mode when no Guid is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue = False covers both a missing related record and a record whose
                        ' template column holds no value.
                        If ServiceType_EmailTemplateWelcomeMessage.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateWithdrawalProcessed; design mode gives a fixed
    ''' Guid, and a missing record gives Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This getter reads ServiceType_ServiceTypeLK each time it is called, including
                ' every time the matching _Visible getter tests HasValue.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateWithdrawalProcessed
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateWithdrawalProcessed comes first; the fallback uses
    ''' EmailTemplateWithdrawalProcessed.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The same HasValue-based rule applies; in any ViewMode other than View, the field shows even
    ''' without a value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a Nothing result returns False here; any Guid, whatever its
                        ' value, returns True.
                        If ServiceType_EmailTemplateWithdrawalProcessed.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateApplicationAccepted, returning Nothing when the
    ''' line has no related record.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The single lookup read keeps the test and the returned member consistent within
                ' one call.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateApplicationAccepted
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateApplicationAccepted comes first; the fallback uses
    ''' EmailTemplateApplicationAccepted.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends on HasValue only under BasedOnValue in View mode; Show keeps the field
    ''' visible even when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateApplicationAccepted.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateApplicationForApprovalSucesss; the attribute,
    ''' property, lookup and label keys all use this exact spelling and must match one another.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The value comes from SubModel.EmailTemplateApplicationForApprovalSucesss, so the
                ' related type must expose a member with this exact name.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateApplicationForApprovalSucesss
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateApplicationForApprovalSucesss comes first; the
    ''' fallback text key drops the prefix and keeps the same spelling.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Under BasedOnValue in View mode, the field hides when the Guid getter returns Nothing.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateApplicationForApprovalSucesss.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateApplicationRejected, following the design-mode,
    ''' null-record and member-read order used by every template field.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup result is held in a local, so one call yields one consistent answer.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateApplicationRejected
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateApplicationRejected comes first; the fallback uses
    ''' EmailTemplateApplicationRejected.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule is the same as for the other templates; only the View-mode branch
    ''' inspects the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateApplicationRejected.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateWaitingList; without a related record the result
    ''' is Nothing, not a default Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' SubModel is tested for Nothing before any member is read, so a missing record
                ' returns Nothing instead of throwing.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateWaitingList
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateWaitingList comes first; the fallback uses
    ''' EmailTemplateWaitingList.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode under BasedOnValue the field hides when there is no template value; other modes
    ''' show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateWaitingList.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateWaitingListInvitation; its key strings differ
    ''' from EmailTemplateWaitingList only by the Invitation suffix, so the two must not be confused
    ''' when editing.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once here and again on each visibility check that calls this
                ' getter.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateWaitingListInvitation
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateWaitingListInvitation comes first; the fallback
    ''' uses EmailTemplateWaitingListInvitation.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This flag hides the field only for Hide, an unhandled enum value, or BasedOnValue in View
    ''' mode with no Guid.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateWaitingListInvitation.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateStudyOffer, returning the design-mode Guid,
    ''' Nothing without a record, or the record's value.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reading the member from the local rather than from ServiceType_ServiceTypeLK
                ' again avoids a second lookup within this getter.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateStudyOffer
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateStudyOffer comes first; the fallback uses
    ''' EmailTemplateStudyOffer.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The same HasValue-based rule applies; the Select Case order does not matter here because the
    ''' cases are distinct enum values.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateStudyOffer.HasValue = False Then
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
    ''' Nullable Guid pass-through of EmailTemplateStudyAccepted; like the other template fields, it
    ''' carries no MaxLength on its attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' One lookup read supplies both the Nothing test and the
                ' EmailTemplateStudyAccepted value.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.EmailTemplateStudyAccepted
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_EmailTemplateStudyAccepted comes first; the fallback uses
    ''' EmailTemplateStudyAccepted.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", result) Then
                result = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode under BasedOnValue, HasValue decides visibility; in any other mode the field
    ''' shows.
    ''' </summary>
    Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ServiceType_EmailTemplateStudyAccepted.HasValue = False Then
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
    ''' Byte pass-through of DaysEvaluationOffersOpen. Design mode returns 1, and a missing related
    ''' record hits Return Nothing, which Visual Basic converts to 0 for a Byte.
    ''' </summary>
    <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Because Byte cannot hold Nothing, callers cannot tell a missing record from a
                ' stored 0.
                Dim SubModel = ServiceType_ServiceTypeLK
                If SubModel Is Nothing Then
                    Return Nothing
                Else
                    Return SubModel.DaysEvaluationOffersOpen
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key ServiceType_DaysEvaluationOffersOpen comes first; the fallback uses
    ''' DaysEvaluationOffersOpen with "Days Evaluation Offers Open".
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", result) Then
                result = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For this numeric field, BasedOnValue returns True in both branches, so a value of 0 is still
    ''' shown; only Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
