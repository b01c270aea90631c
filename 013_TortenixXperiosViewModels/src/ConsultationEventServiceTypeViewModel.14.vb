' Exposes read-only, display-ready values taken from two related lookup records: the school record
' behind SchoolID_SchoolLK and the service type record behind ServiceType_ServiceTypeLK. A view
' bound to ConsultationEventServiceTypeViewModel can then show these values beside the event's own
' fields. Most looked-up values come as a trio: the value itself, a _Label, and a _Visible flag.
' The _Label asks the UserGetLabelDsc hook first and falls back to a language string. The _Visible
' flag asks UserCodeCheckVisibility first and otherwise decides from ViewMode and whether the
' value is present. Value getters return fixed placeholders when Bootstrapper.IsDesignMode is set,
' before either lookup is read. Nothing here stores state: each getter recomputes from the lookups
' on every read, and a missing lookup gives Nothing for strings and nullable Guids, and 0, False
' or Guid.Empty for the other value types.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Data.DBClass

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Properties"

#Region "LookUp Properties"

#Region "LK SchoolID "

  ''' <summary>
  ''' Visibility of the school's ward description. An override from UserCodeCheckVisibility wins
  ''' outright, and the getter's own rule applies only when that call reports Notspecified.
  ''' </summary>
  Public ReadOnly Property SchoolID_WardDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID_WardDsc")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no override, View mode hides the field when it has nothing to show, while any
          ' other ViewMode always shows it.
          If Me.ViewMode = ViewModeEnum.View Then
            ' VB's string = treats Nothing as equal to "", so this test also hides the field when
            ' SchoolID_WardDsc yields Nothing, for instance because the school lookup is absent.
            If SchoolID_WardDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        ' Any CheckVisibilityEnum value other than the three handled above hides the field rather
        ' than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("", "LocalAuthorityDsc", MaxLength:=50)>
  Public ReadOnly Property SchoolID_LocalAuthorityDsc As String
    Get
      ' Design-time placeholder text naming the column, returned before the lookup is touched, so
      ' a designer surface has something to lay out without data.
      If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityDsc Value)"
      ' The null-conditional gives Nothing when SchoolID_SchoolLK is not loaded, instead of
      ' throwing.
      Return SchoolID_SchoolLK?.LocalAuthorityDsc
    End Get
  End Property

  Public ReadOnly Property SchoolID_LocalAuthorityDsc_Label As String
    Get
      Dim labelDsc = ""
      ' The hook is asked with the prefixed key SchoolID_LocalAuthorityDsc, so an override applies
      ' to this property only. The language fallback is keyed by the bare column name
      ' LocalAuthorityDsc, so its text is shared with any other caller using that key.
      If UserGetLabelDsc("SchoolID_LocalAuthorityDsc", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
      End If
      ' When the hook returns True, whatever it left in labelDsc is returned unchanged, even the
      ' initial empty string.
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property SchoolID_LocalAuthorityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID_LocalAuthorityDsc")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Same precedence as the ward flag. In View mode, a local authority that is "" or
            ' Nothing (including a missing school lookup) hides the row.
            If SchoolID_LocalAuthorityDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property SchoolID_ZendevioContactID As Guid?
    Get
      ' Design mode returns a fixed Guid rather than Nothing, so HasValue is True and the
      ' visibility rule below treats the field as present in the designer.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Stays Nothing when the school lookup is missing or carries no contact id. Because the
      ' property is nullable, that absence stays distinct from any real Guid.
      Return SchoolID_SchoolLK?.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property SchoolID_ZendevioContactID_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("SchoolID_ZendevioContactID", labelDsc) = False Then
        ' The fallback caption comes from the language store under the bare key ZendevioContactID,
        ' with the literal as default text.
        labelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property SchoolID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID_ZendevioContactID")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' A nullable Guid has no empty-string test, so presence is judged by HasValue. In View
            ' mode this hides the field both when the school has no contact id and when the school
            ' lookup itself is missing.
            If SchoolID_ZendevioContactID.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "LK ServiceType "

  ''' <summary>
  ''' Display name of the service type, exposed without a label or visibility companion. It is
  ''' Nothing when ServiceType_ServiceTypeLK is not loaded.
  ''' </summary>
  Public ReadOnly Property ServiceType_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      Return ServiceType_ServiceTypeLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
      ' Each ServiceType_ value reads through the same ServiceType_ServiceTypeLK reference, so all
      ' of them go to Nothing or their fallback together when that lookup is absent.
      Return ServiceType_ServiceTypeLK?.ServiceTypeDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeDsc", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Hidden in View mode when the description is "" or Nothing, and always shown in other
            ' modes unless an override says Hide.
            If ServiceType_ServiceTypeDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeTitle As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeTitle Value)"
      ' Title text straight from the service type lookup, or Nothing when none is loaded.
      Return ServiceType_ServiceTypeLK?.ServiceTypeTitle
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeTitle", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Same emptiness rule as the description: an empty or missing title hides the row only
            ' in View mode.
            If ServiceType_ServiceTypeTitle = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
  Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
      ' Subtitle text from the service type lookup, with no formatting applied here.
      Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            If ServiceType_ServiceTypeSubTitle = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
    Get
      ' Design mode returns the fixed value 1, so the formatted text below has a key to look up in
      ' the designer.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Category is a non-nullable Byte, so If(…, 0) turns a missing lookup into 0. Readers of
      ' this property cannot tell 0 apart from "no service type loaded".
      Return If(ServiceType_ServiceTypeLK?.ServiceTypeCategory, 0)
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
    Get
      Dim formattedVal = ""
      ' Turns the numeric category into display text. The UserGetFormattedValue hook is asked
      ' first, and only when it returns False is the text built from the ServiceTypeCategoryEnum
      ' list.
      If UserGetFormattedValue("ServiceType_ServiceTypeCategory", formattedVal) = False Then
        ' Picks the entry whose Key equals the category. For example, with the lookup missing the
        ' category is 0, so the entry keyed 0 is chosen. OrderBy on Value matters only if several
        ' entries share a key, in which case the one whose Value sorts first wins. If no key
        ' matches, FirstOrDefault gives the element type's default before .Value is read, and the
        ' outcome depends on the type GetEnumList returns.
        formattedVal = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)().OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault.Value
      End If
      Return formattedVal
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeCategory", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both ViewMode branches return True here. A Byte category always has a value (0 at
          ' worst), so there is no emptiness test and the field shows unless an override hides it.
          If Me.ViewMode = ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
  Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeFullDsc Value)"
      ' Long-form description from the service type lookup, returned as stored.
      Return ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' An empty or missing full description hides the row only in View mode.
            If ServiceType_ServiceTypeFullDsc = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "LedgerCode")>
  Public ReadOnly Property ServiceType_LedgerCode As Guid
    Get
      ' Design mode returns a fixed Guid, so the designer never sees the fallback path below.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' LedgerCode is a non-nullable Guid, so a missing lookup yields Guid.Empty through If(…,
      ' Guid.Empty) rather than Nothing.
      Return If(ServiceType_ServiceTypeLK?.LedgerCode, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property ServiceType_LedgerCode_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_LedgerCode", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' No presence test: a non-nullable Guid always has a value, so with no override the
            ' ledger code is shown in every mode.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "Department")>
  Public ReadOnly Property ServiceType_Department As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Department stays nullable, unlike LedgerCode, so a missing lookup or an unset department
      ' both come back as Nothing.
      Return ServiceType_ServiceTypeLK?.Department
    End Get
  End Property

  Public ReadOnly Property ServiceType_Department_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_Department", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("Department", "Department")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_Department_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_Department")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' As with the contact id, HasValue decides presence. In View mode a service type with
            ' no department, or no service type at all, hides the row.
            If ServiceType_Department.HasValue = False Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
  Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
      ' URL text from the service type lookup, returned as is without any checking here.
      Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Only equality with "" is tested, so a URL made of spaces still counts as present and
            ' keeps the row visible in View mode.
            If ServiceType_TermsAndConditionsURL = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
  Public ReadOnly Property ServiceType_TermsAndConditions As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
      ' Terms text from the service type lookup, or Nothing when the lookup is absent.
      Return ServiceType_ServiceTypeLK?.TermsAndConditions
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_TermsAndConditions", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Empty or missing terms hide the row only in View mode. Other modes always show it
            ' unless an override says Hide.
            If ServiceType_TermsAndConditions = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_FromEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
      ' Sender address from the service type lookup, or Nothing when no lookup is loaded.
      Return ServiceType_ServiceTypeLK?.FromEmail
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_FromEmail", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' An address that is Nothing or "" hides the row in View mode, while whitespace-only
            ' text still counts as present.
            If ServiceType_FromEmail = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
  Public ReadOnly Property ServiceType_ReplyEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
      ' Reply address from the service type lookup, read the same way as FromEmail.
      Return ServiceType_ServiceTypeLK?.ReplyEmail
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_ReplyEmail", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Same emptiness rule as FromEmail: only "" or Nothing hides the reply address, and
            ' only in View mode.
            If ServiceType_ReplyEmail = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
  Public ReadOnly Property ServiceType_EnquiryTelNo As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
      ' Telephone text from the service type lookup, returned as stored.
      Return ServiceType_ServiceTypeLK?.EnquiryTelNo
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_EnquiryTelNo", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' A missing or empty telephone number hides the row in View mode only.
            If ServiceType_EnquiryTelNo = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "OfferDiscountCodes")>
  Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
    Get
      ' Design mode returns False, so the designer shows the unset state.
      If Bootstrapper.IsDesignMode Then Return False
      ' A missing lookup reads as False, the same as a service type that does not offer discount
      ' codes.
      Return If(ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_OfferDiscountCodes", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' A Boolean always has a value, so with no override the flag is shown in both View and
            ' other modes.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "DaysOffersOpen")>
  Public ReadOnly Property ServiceType_DaysOffersOpen As Byte
    Get
      ' Design mode returns the fixed value 1 in place of the real day count.
      If Bootstrapper.IsDesignMode Then Return 1
      ' DaysOffersOpen is a Byte, so the value ranges from 0 to 255. A missing lookup gives 0, the
      ' same as a real zero-day setting.
      Return If(ServiceType_ServiceTypeLK?.DaysOffersOpen, 0)
    End Get
  End Property

  Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_DaysOffersOpen", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' No presence test for a Byte: with no override the field shows in every mode, even
            ' when the value is the 0 fallback.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
  Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
      ' Free text from the service type lookup, or Nothing when none is loaded.
      Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
    Get
      Dim labelDsc = ""
      If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
      End If
      Return labelDsc
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModeEnum.View Then
            ' Hidden in View mode when the text is "" or Nothing, and shown otherwise unless an
            ' override hides it.
            If ServiceType_OfferOpenPeriodText = "" Then Return False Else Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "OfferNotificationFrequency")>
  Public ReadOnly Property ServiceType_OfferNotificationFrequency As Byte
    Get
      ' Design mode returns the fixed value 1 instead of reading the lookup.
      If Bootstrapper.IsDesignMode Then Return 1
      ' Another Byte with a 0 fallback, so a missing service type and a stored 0 look the same
      ' here.
      Return If(ServiceType_ServiceTypeLK?.OfferNotificationFrequency, 0)
    End Get
  End Property

  Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
    Get
      Dim labelDsc = ""
      ' The hook is asked with the prefixed key ServiceType_OfferNotificationFrequency, and the
      ' language fallback with the bare column key OfferNotificationFrequency.
      If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", labelDsc) = False Then
        labelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
      End If
      Return labelDsc
    End Get
  End Property


#End Region

#End Region

#End Region

End Class
