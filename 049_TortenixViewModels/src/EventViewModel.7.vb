' Exposes columns of the event's related service-type lookup record as read-only properties on the
' event card view model, with a value, label and usually a visibility property per column. Each
' value getter returns a fixed placeholder when Bootstrapper.isDesignMode is set, and otherwise
' reads ServiceType_ServiceTypeLK through null propagation, so a missing lookup yields Nothing,
' False or 0 instead of throwing. Each _Label getter first asks the base class for a user override
' keyed by the full property name, then falls back to EnsembleViewModel.GetTextString keyed by the
' bare column name. Each _Visible getter asks the base class's UserCodeCheckVisibility for a
' decision. For text and template fields in the code-driven case, it also reads the matching value
' getter, so the same lookup state drives both.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models


Partial Public Class EventViewModel
  Inherits RecordCardBaseViewModel(Of EventModel)




#Region "LK Details"


#End Region

#Region "tblServiceType Properties and Parameters"

#Region "Enums"

#End Region

#Region "Editable Lookups"

#End Region

#Region "Display Lists"

#End Region

#End Region

#Region "tblServiceType_EMP Properties and Parameters"

#Region "Enums"

#End Region

#Region "Editable Lookups"

#End Region

#Region "Display Lists"

#End Region

#End Region


#Region "ServiceType properties"

  ''' <summary>
  ''' The VSEditor attribute ties this read-only property to the TermsAndConditions column of
  ''' tblServiceType and gives a MaxLength of 10000 characters.
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
  Public ReadOnly Property ServiceType_TermsAndConditions As String
    Get
      ' Design mode returns a literal placeholder, so the lookup property is not read at all in
      ' that mode.
      If Bootstrapper.isDesignMode Then
        Return "(TermsAndConditions Value)"
      Else
        ' The ?. operator returns Nothing when ServiceType_ServiceTypeLK is Nothing. The _Visible
        ' getter below depends on this, because VB string equality treats Nothing as equal to "".
        Return Me.ServiceType_ServiceTypeLK?.TermsAndConditions
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds the caption from a per-user override when one exists, and otherwise from the shared
  ''' text table.
  ''' </summary>
  Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
    Get
      ' Starts empty and is handed to UserGetLabelDsc together with the override key. It is
      ' replaced below only when that call reports no override.
      Dim rlabel As String = ""
      ' The override key carries the ServiceType_ prefix, but the text lookup on the fallback path
      ' uses only the column name, so the two keys differ for every field in this file.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_TermsAndConditions", rlabel)
      If hasOverride = False Then
        ' The second argument is the spaced, readable form of the column name. Both arguments are
        ' fixed literals, so the fallback never depends on the record.
        rlabel = EnsembleViewModel.GetTextString("TermsAndConditions", "Terms And Conditions")
      End If
      Return rlabel
    End Get
  End Property

  ''' <summary>
  ''' Decides whether the TermsAndConditions field is shown. It consults the base class first and
  ''' looks at the value only when told to.
  ''' </summary>
  Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
    Get
      ' The key passed here is the full property name, the same key used for the label override.
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_TermsAndConditions")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        ' In the code-driven case, the field's visibility depends on the view mode and on whether
        ' the value is empty.
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          ' In VIEW mode a blank value hides the field. Every other view mode returns True
          ' whatever the value, so a blank field still appears there.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Worked trace: lookup is Nothing, so the getter returns Nothing; Nothing = "" is True
            ' in VB; the property returns False. An empty column string gives the same result.
            If Me.ServiceType_TermsAndConditions = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any enum value not listed above, including one added later, falls through to False.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mirrors the FromEmail column of tblServiceType with a MaxLength of 128. Like every value
  ''' property in this file, it has no setter.
  ''' </summary>
  <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_FromEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FromEmail Value)"
      Else
        ' Returns Nothing when there is no lookup. The FromEmail _Visible getter then hides the
        ' field in VIEW mode.
        Return Me.ServiceType_ServiceTypeLK?.FromEmail
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Label As String
    Get
      Dim rlabel As String = ""
      ' The override key is ServiceType_FromEmail, while the text fallback on the next branch is
      ' keyed by FromEmail alone.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_FromEmail", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("FromEmail", "From Email")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
    Get
      ' Follows the same decision shape as the TermsAndConditions visibility, keyed by
      ' ServiceType_FromEmail.
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_FromEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' A Nothing or empty FromEmail hides the field only while ViewMode is VIEW.
            If Me.ServiceType_FromEmail = "" Then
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
  ''' Mirrors the ReplyEmail column with a MaxLength of 128, the same limit as FromEmail.
  ''' </summary>
  <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_ReplyEmail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ReplyEmail Value)"
      Else
        ' Returns Nothing when the lookup is absent, through null propagation.
        Return Me.ServiceType_ServiceTypeLK?.ReplyEmail
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Label As String
    Get
      Dim rlabel As String = ""
      ' The override is keyed ServiceType_ReplyEmail. Without it, the caption comes from text key
      ' ReplyEmail with "Reply Email" as the second argument.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_ReplyEmail", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_ReplyEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' The string comparison counts Nothing as empty, so the field is hidden in VIEW mode
            ' both with no lookup and with a blank column.
            If Me.ServiceType_ReplyEmail = "" Then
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
  ''' Mirrors the EnquiryTelNo column as a String of at most 30 characters. No numeric conversion is
  ''' done anywhere in this getter chain.
  ''' </summary>
  <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
  Public ReadOnly Property ServiceType_EnquiryTelNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EnquiryTelNo Value)"
      Else
        ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
        Return Me.ServiceType_ServiceTypeLK?.EnquiryTelNo
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EnquiryTelNo", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False only for VIEW mode with a Nothing or empty telephone value.
            If Me.ServiceType_EnquiryTelNo = "" Then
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
  ''' Mirrors the OfferDiscountCodes flag of tblServiceType. It has no MaxLength because the value
  ''' is a Boolean.
  ''' </summary>
  <VSEditor("tblServiceType", "OfferDiscountCodes")>
  Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
    Get
      ' The design-mode placeholder for flags is False, the same value a missing lookup produces
      ' outside design mode.
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' If(…, False) turns the Nothing from a missing lookup into False, so callers always get a
        ' plain Boolean. An absent lookup and an unset flag therefore look the same.
        Return If(Me.ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_OfferDiscountCodes", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("OfferDiscountCodes", "Offer Discount Codes")
      End If
      Return rlabel
    End Get
  End Property

  ''' <summary>
  ''' Unlike the text fields, the code-driven case here does not read the flag's value.
  ''' </summary>
  Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          ' Both view-mode branches return True, so once the base class chooses code-driven
          ' checking, this field is shown in every view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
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
  ''' Mirrors the OfferBursary flag. It uses the same Boolean pattern as OfferDiscountCodes.
  ''' </summary>
  <VSEditor("tblServiceType", "OfferBursary")>
  Public ReadOnly Property ServiceType_OfferBursary As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing lookup collapses to False through the If operator.
        Return If(Me.ServiceType_ServiceTypeLK?.OfferBursary, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferBursary_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_OfferBursary", rlabel)
      ' The fallback caption comes from text key OfferBursary, used only when no user override
      ' exists for ServiceType_OfferBursary.
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("OfferBursary", "Offer Bursary")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferBursary_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_OfferBursary")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          ' The value is not consulted here. The base class's answer alone decides between the
          ' fixed results of the outer Select.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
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
  ''' Mirrors the Require2ndContact flag of tblServiceType.
  ''' </summary>
  <VSEditor("tblServiceType", "Require2ndContact")>
  Public ReadOnly Property ServiceType_Require2ndContact As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Returns False both when the lookup is Nothing and when the stored flag is False.
        Return If(Me.ServiceType_ServiceTypeLK?.Require2ndContact, False)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_Require2ndContact_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_Require2ndContact", rlabel)
      ' Falls back to text key Require2ndContact when UserGetLabelDsc reports no override.
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("Require2ndContact", "Require 2nd Contact")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_Require2ndContact_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_Require2ndContact")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          ' As with the other flags, the code-driven case returns True whatever the view mode or
          ' value.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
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


#Region "EmailTemplates"

  ''' <summary>
  ''' Email template references are nullable Guids read from the lookup. Their visibility test is Is
  ''' Nothing rather than an empty-string test.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationSuccess")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess As Guid?
    Get
      ' Design mode returns a parsed, non-null Guid. As a result, the Is Nothing test in the
      ' _Visible getter treats the template as set.
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' There is no If() fallback here, so a missing lookup passes through as Nothing. The
        ' _Visible getter tests exactly that.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationSuccess
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Label As String
    Get
      Dim rlabel As String = ""
      ' The override key is ServiceType_EmailTemplateApplicationSuccess; the text fallback key
      ' drops the ServiceType_ prefix.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateApplicationSuccess", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateApplicationSuccess", "Email Template Application Success")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationSuccess_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationSuccess")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Is Nothing plays the same role for a nullable Guid that the = "" test plays for the
            ' text fields. With no lookup, the field is hidden in VIEW mode.
            If Me.ServiceType_EmailTemplateApplicationSuccess Is Nothing Then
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
  ''' Uses the same nullable-Guid pattern as EmailTemplateApplicationSuccess, for the welcome
  ''' message template.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWelcomeMessage")>
  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Returns Nothing whenever ServiceType_ServiceTypeLK is Nothing.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWelcomeMessage
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateWelcomeMessage", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateWelcomeMessage", "Email Template Welcome Message")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWelcomeMessage_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateWelcomeMessage")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Hidden in VIEW mode when there is no template reference; shown in all other modes.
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
  ''' Nullable Guid reference to the withdrawal-processed template on the lookup.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWithdrawalProcessed")>
  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Propagates Nothing from a missing lookup instead of substituting a value.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWithdrawalProcessed
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateWithdrawalProcessed", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateWithdrawalProcessed", "Email Template Withdrawal Processed")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWithdrawalProcessed_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateWithdrawalProcessed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False only for VIEW mode with a Nothing reference.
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
  ''' Nullable Guid reference to the application-accepted template.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationAccepted")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' A missing lookup gives Nothing here, which hides the field in VIEW mode.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationAccepted
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateApplicationAccepted", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateApplicationAccepted", "Email Template Application Accepted")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationAccepted_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationAccepted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' In VIEW mode, Is Nothing decides the result; in other modes the field is shown even
            ' without a value.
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
  ''' The column and property names keep the spelling Sucesss. The VSEditor column name, override
  ''' key and text key must all keep it for the lookups to match.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationForApprovalSucesss")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Returns Nothing when the lookup is absent.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationForApprovalSucesss
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Label As String
    Get
      Dim rlabel As String = ""
      ' The override key repeats the Sucesss spelling, so any stored override must use that exact
      ' key.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateApplicationForApprovalSucesss", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateApplicationForApprovalSucesss", "Email Template Application For Approval Sucesss")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationForApprovalSucesss_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationForApprovalSucesss")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False only when ViewMode is VIEW and no template reference is present.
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
  ''' Nullable Guid reference to the application-rejected template.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateApplicationRejected")>
  Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing propagates from a missing lookup.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateApplicationRejected
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateApplicationRejected", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateApplicationRejected", "Email Template Application Rejected")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateApplicationRejected_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateApplicationRejected")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' A Nothing reference hides the field only in VIEW mode.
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
  ''' Nullable Guid reference to the waiting-list template.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWaitingList")>
  Public ReadOnly Property ServiceType_EmailTemplateWaitingList As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Null propagation returns Nothing when ServiceType_ServiceTypeLK is Nothing.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWaitingList
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateWaitingList", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateWaitingList", "Email Template Waiting List")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWaitingList_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingList")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False in VIEW mode when the reference is Nothing; other modes return True.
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
  ''' Nullable Guid reference to the waiting-list invitation template. It is a separate column from
  ''' EmailTemplateWaitingList.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateWaitingListInvitation")>
  Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Returns Nothing when there is no lookup record.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateWaitingListInvitation
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateWaitingListInvitation", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateWaitingListInvitation", "Email Template Waiting List Invitation")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateWaitingListInvitation_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateWaitingListInvitation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False only when the view is VIEW and the reference is Nothing.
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
  ''' Nullable Guid reference to the study-offer template.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateStudyOffer")>
  Public ReadOnly Property ServiceType_EmailTemplateStudyOffer As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Passes Nothing through from a missing lookup.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateStudyOffer
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateStudyOffer", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateStudyOffer", "Email Template Study Offer")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateStudyOffer_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateStudyOffer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Hides the field in VIEW mode when no reference exists.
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
  ''' Nullable Guid reference to the study-accepted template. It is the last template property in
  ''' this region.
  ''' </summary>
  <VSEditor("tblServiceType", "EmailTemplateStudyAccepted")>
  Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing.
        Return Me.ServiceType_ServiceTypeLK?.EmailTemplateStudyAccepted
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Label As String
    Get
      Dim rlabel As String = ""
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_EmailTemplateStudyAccepted", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("EmailTemplateStudyAccepted", "Email Template Study Accepted")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_EmailTemplateStudyAccepted_Visible As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_EmailTemplateStudyAccepted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
            ' Returns False for VIEW mode with a Nothing reference; in other view modes the result
            ' is True.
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

#End Region

  ''' <summary>
  ''' Day-count columns are exposed as Byte, which limits them to 0 through 255.
  ''' </summary>
  <VSEditor("tblServiceType", "DaysEvaluationOffersOpen")>
  Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen As Byte
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-mode placeholder is 1, not the 0 a missing lookup gives, so the two cases can
        ' be told apart.
        Return 1
      Else
        ' If(…, 0) replaces the Nothing from a missing lookup with 0. A stored zero and an absent
        ' lookup therefore return the same value.
        Return If(Me.ServiceType_ServiceTypeLK?.DaysEvaluationOffersOpen, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Label As String
    Get
      Dim rlabel As String = ""
      ' The override key is ServiceType_DaysEvaluationOffersOpen; the text fallback key is
      ' DaysEvaluationOffersOpen.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_DaysEvaluationOffersOpen", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("DaysEvaluationOffersOpen", "Days Evaluation Offers Open")
      End If
      Return rlabel
    End Get
  End Property

  Public ReadOnly Property ServiceType_DaysEvaluationOffersOpen_Visible As Boolean
    Get
      ' For this numeric field, the code-driven branch ignores the value, as the flag fields do.
      Select Case MyBase.UserCodeCheckVisibility("ServiceType_DaysEvaluationOffersOpen")
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CodeCheckVisibility
          ' Both view-mode branches return True, so a count of 0 is still shown in VIEW mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.VIEW Then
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
  ''' Second Byte day-count column. It follows the same placeholder and fallback rules as
  ''' DaysEvaluationOffersOpen.
  ''' </summary>
  <VSEditor("tblServiceType", "DaysWaitingListInvitesOpen")>
  Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Returns 0 when ServiceType_ServiceTypeLK is Nothing.
        Return If(Me.ServiceType_ServiceTypeLK?.DaysWaitingListInvitesOpen, 0)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds the caption the same way as the other label properties: user override first, then the
  ''' shared text table.
  ''' </summary>
  Public ReadOnly Property ServiceType_DaysWaitingListInvitesOpen_Label As String
    Get
      Dim rlabel As String = ""
      ' If UserGetLabelDsc returns False, the label comes from text key DaysWaitingListInvitesOpen
      ' with "Days Waiting List Invites Open" as the second argument.
      Dim hasOverride As Boolean = MyBase.UserGetLabelDsc("ServiceType_DaysWaitingListInvitesOpen", rlabel)
      If hasOverride = False Then
        rlabel = EnsembleViewModel.GetTextString("DaysWaitingListInvitesOpen", "Days Waiting List Invites Open")
      End If
      Return rlabel
    End Get
  End Property

End Class
