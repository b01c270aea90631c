' Exposes the fields of the service type record reached through
' PupilConsent5ServiceType_ServiceTypeLK as read-only properties. Each field gets a value, a
' caption and a visibility property that a view can bind to. Every value getter first checks
' Bootstrapper.IsDesignMode and returns a fixed value there; otherwise it reads the matching
' member of the lookup object through a null-conditional access, so a missing lookup gives Nothing
' for strings and nullable Guids and a default for bytes, Booleans and the ledger Guid. Captions
' and visibility first ask caller hooks (UserGetLabelDsc, UserCodeCheckVisibility) keyed by the
' value property's name, and only fall back to built-in rules when the hook gives no answer. No
' state is stored here, so every read goes back to the lookup and reflects its current contents.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

  ''' <summary>
  ''' Decides whether the subtitle is shown. Its value is consulted only when no override is given
  ''' and the view is in View mode.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeSubTitle_Visible As Boolean
    Get
      ' The hook is keyed by NameOf the value property, so renaming that property also changes the
      ' key the hook receives.
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_ServiceTypeSubTitle))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Notspecified means the hook gave no override, so the built-in rule below decides.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string "=" treats Nothing as equal to "", so in View mode a missing subtitle
            ' hides the field exactly as an empty one does.
            If PupilConsent5ServiceType_ServiceTypeSubTitle = "" Then
              Return False
            Else
              Return True
            End If
          Else
            ' Outside View mode the field stays shown even when the subtitle is empty.
            Return True
          End If
        ' Any hook answer other than the three handled values hides the field rather than showing
        ' it.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Service Type Category
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeCategory As System.Byte
    Get
      ' In design mode the lookup is not read at all and the fixed byte 1 is returned.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' The null-conditional read yields a nullable Byte, and If() turns a missing lookup into
        ' 0, so callers never receive Nothing.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.ServiceTypeCategory, CByte(0))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Builds display text for the category byte: a caller hook may supply it, otherwise the byte is
  ''' matched against the entries of ServiceTypeCategoryEnum.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeCategory_Formatted As String
    Get
      Dim result = ""
      ' When UserGetFormattedValue returns True, the text it placed in result is kept and the enum
      ' search is skipped entirely.
      If Not UserGetFormattedValue(NameOf(PupilConsent5ServiceType_ServiceTypeCategory), result) Then
        ' Each entry pairs an enum key with its text; the key is converted with CInt below so it
        ' can be compared with the Byte value.
        Dim items = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
        ' Example: with no lookup the category reads as 0, so the entry whose key converts to 0
        ' supplies the text. Sorting by text matters only when several entries share a key,
        ' because FirstOrDefault keeps the first match in that order.
        result = items.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = PupilConsent5ServiceType_ServiceTypeCategory).FirstOrDefault().Value
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Service Type Category
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeCategory_Label As String
    Get
      Dim result = ""
      ' If the label hook returns False, the language lookup is asked with the column key
      ' "ServiceTypeCategory" and an English caption.
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_ServiceTypeCategory), result) Then result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override, category visibility ignores the value, so a category of 0 is still shown.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_ServiceTypeCategory))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode makes no difference for this field.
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
  ''' Service Type Full (10000)
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeFullDsc As System.String
    Get
      ' Design mode returns fixed text naming the column instead of reading the lookup.
      If Bootstrapper.IsDesignMode Then
        Return "(ServiceTypeFullDsc Value)"
      Else
        ' A missing lookup object makes this Nothing, which the visibility check below treats as
        ' empty.
        Return PupilConsent5ServiceType_ServiceTypeLK?.ServiceTypeFullDsc
      End If
    End Get
  End Property

  ''' <summary>
  ''' Service Type Full (10000)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeFullDsc_Label As String
    Get
      Dim result = ""
      ' The hook may replace the caption; otherwise it comes from the language lookup keyed
      ' "ServiceTypeFullDsc".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_ServiceTypeFullDsc), result) Then result = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the full description follows the same override-then-emptiness rule as the
  ''' subtitle.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ServiceTypeFullDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_ServiceTypeFullDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" both compare equal to "" here, so in View mode a blank or absent
            ' description is hidden.
            If PupilConsent5ServiceType_ServiceTypeFullDsc = "" Then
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
  ''' Ledger Code
  ''' </summary>
  <VSEditor("tblServiceType", "LedgerCode")>
  Public ReadOnly Property PupilConsent5ServiceType_LedgerCode As System.Guid
    Get
      ' Design mode returns a fixed Guid without touching the lookup.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' LedgerCode is not nullable, so a missing lookup gives Guid.Empty rather than Nothing,
        ' and callers cannot tell that apart from a stored empty value.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.LedgerCode, System.Guid.Empty)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Ledger Code
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_LedgerCode_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "LedgerCode" when the hook returns False.
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_LedgerCode), result) Then result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override the ledger code is shown in every mode; Guid.Empty is not treated as blank.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_LedgerCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Department
  ''' </summary>
  <VSEditor("tblServiceType", "Department")>
  Public ReadOnly Property PupilConsent5ServiceType_Department As System.Nullable(Of System.Guid)
    Get
      ' The fixed Guid converts implicitly into the nullable return type, so it has a value in
      ' design mode.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' This stays nullable: both a missing lookup and an unset department give a result whose
        ' HasValue is False.
        Return PupilConsent5ServiceType_ServiceTypeLK?.Department
      End If
    End Get
  End Property

  ''' <summary>
  ''' Department
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_Department_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "Department".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_Department), result) Then result = XperiosLanguage.GetLanguageString("Department", "Department")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Unlike the ledger code, department visibility tests HasValue because the property is nullable.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_Department_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_Department))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a department without a value hides the field; other modes show it.
            If Not PupilConsent5ServiceType_Department.HasValue Then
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
  ''' Terms And Conditions URL (200)
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditionsURL As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(TermsAndConditionsURL Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.TermsAndConditionsURL
      End If
    End Get
  End Property

  ''' <summary>
  ''' Terms And Conditions URL (200)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditionsURL_Label As String
    Get
      Dim result = ""
      ' The hook may supply the caption; otherwise the language entry "TermsAndConditionsURL" is
      ' used.
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_TermsAndConditionsURL), result) Then result = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Hidden in View mode when the URL is blank or missing; shown otherwise unless overridden.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditionsURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_TermsAndConditionsURL))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Because VB string "=" equates Nothing with "", no separate null check is needed
            ' before this comparison.
            If PupilConsent5ServiceType_TermsAndConditionsURL = "" Then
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
  ''' Terms And Conditions (10000)
  ''' </summary>
  <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditions As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(TermsAndConditions Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.TermsAndConditions
      End If
    End Get
  End Property

  ''' <summary>
  ''' Terms And Conditions (10000)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditions_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "TermsAndConditions".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_TermsAndConditions), result) Then result = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Uses the same override-then-emptiness rule as the other text fields.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_TermsAndConditions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_TermsAndConditions))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode blank or missing terms hide the field; an override of Show still
            ' displays it.
            If PupilConsent5ServiceType_TermsAndConditions = "" Then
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
  ''' Enquiry Tel No (30)
  ''' </summary>
  <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
  Public ReadOnly Property PupilConsent5ServiceType_EnquiryTelNo As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(EnquiryTelNo Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.EnquiryTelNo
      End If
    End Get
  End Property

  ''' <summary>
  ''' Enquiry Tel No (30)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_EnquiryTelNo_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "EnquiryTelNo".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_EnquiryTelNo), result) Then result = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the enquiry number depends on the override first, then on emptiness in View
  ''' mode.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_EnquiryTelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_EnquiryTelNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing or empty number hides the field only in View mode.
            If PupilConsent5ServiceType_EnquiryTelNo = "" Then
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
  ''' From Email (128)
  ''' </summary>
  <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
  Public ReadOnly Property PupilConsent5ServiceType_FromEmail As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(FromEmail Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.FromEmail
      End If
    End Get
  End Property

  ''' <summary>
  ''' From Email (128)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_FromEmail_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "FromEmail".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_FromEmail), result) Then result = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the sender address follows the override-then-emptiness rule.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_FromEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_FromEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a blank or missing address hides the field.
            If PupilConsent5ServiceType_FromEmail = "" Then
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
  ''' Reply Email (128)
  ''' </summary>
  <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
  Public ReadOnly Property PupilConsent5ServiceType_ReplyEmail As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(ReplyEmail Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.ReplyEmail
      End If
    End Get
  End Property

  ''' <summary>
  ''' Reply Email (128)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ReplyEmail_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "ReplyEmail".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_ReplyEmail), result) Then result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the reply address follows the override-then-emptiness rule.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_ReplyEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_ReplyEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a blank or missing reply address hides the field.
            If PupilConsent5ServiceType_ReplyEmail = "" Then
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
  ''' Offer Discount Codes
  ''' </summary>
  <VSEditor("tblServiceType", "OfferDiscountCodes")>
  Public ReadOnly Property PupilConsent5ServiceType_OfferDiscountCodes As System.Boolean
    Get
      ' Design mode returns False without reading the lookup.
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' A missing lookup reads as False, so it cannot be told apart from a stored False.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.OfferDiscountCodes, False)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Offer Discount Codes
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferDiscountCodes_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "OfferDiscountCodes".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_OfferDiscountCodes), result) Then result = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' A Boolean has no empty state, so with no override this field is shown in every mode, including
  ''' when it is False.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferDiscountCodes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_OfferDiscountCodes))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Days Offers Open
  ''' </summary>
  <VSEditor("tblServiceType", "DaysOffersOpen")>
  Public ReadOnly Property PupilConsent5ServiceType_DaysOffersOpen As System.Byte
    Get
      ' Design mode returns the fixed byte 1.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' Example: a lookup holding 7 gives 7, while no lookup gives 0 through the If() fallback.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.DaysOffersOpen, CByte(0))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Days Offers Open
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_DaysOffersOpen_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "DaysOffersOpen".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_DaysOffersOpen), result) Then result = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override the day count is shown even when it is 0.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_DaysOffersOpen_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_DaysOffersOpen))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Offer Open Period Text (4000)
  ''' </summary>
  <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
  Public ReadOnly Property PupilConsent5ServiceType_OfferOpenPeriodText As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(OfferOpenPeriodText Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.OfferOpenPeriodText
      End If
    End Get
  End Property

  ''' <summary>
  ''' Offer Open Period Text (4000)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferOpenPeriodText_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "OfferOpenPeriodText".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_OfferOpenPeriodText), result) Then result = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the offer period text follows the override-then-emptiness rule.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferOpenPeriodText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_OfferOpenPeriodText))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode blank or missing text hides the field.
            If PupilConsent5ServiceType_OfferOpenPeriodText = "" Then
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
  ''' Offer Notification Frequency
  ''' </summary>
  <VSEditor("tblServiceType", "OfferNotificationFrequency")>
  Public ReadOnly Property PupilConsent5ServiceType_OfferNotificationFrequency As System.Byte
    Get
      ' Design mode returns the fixed byte 1.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' A missing lookup gives 0 rather than Nothing.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.OfferNotificationFrequency, CByte(0))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Offer Notification Frequency
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferNotificationFrequency_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "OfferNotificationFrequency".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_OfferNotificationFrequency), result) Then result = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override this byte field is shown in every mode, whatever its value.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_OfferNotificationFrequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_OfferNotificationFrequency))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Days Invites Open
  ''' </summary>
  <VSEditor("tblServiceType", "DaysInvitesOpen")>
  Public ReadOnly Property PupilConsent5ServiceType_DaysInvitesOpen As System.Byte
    Get
      ' Design mode returns the fixed byte 1.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' A missing lookup gives 0 rather than Nothing.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.DaysInvitesOpen, CByte(0))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Days Invites Open
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_DaysInvitesOpen_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "DaysInvitesOpen".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_DaysInvitesOpen), result) Then result = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override the invite day count is shown even when it is 0.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_DaysInvitesOpen_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_DaysInvitesOpen))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Invite Open Period Text (4000)
  ''' </summary>
  <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
  Public ReadOnly Property PupilConsent5ServiceType_InviteOpenPeriodText As System.String
    Get
      ' Design mode returns fixed text naming the column.
      If Bootstrapper.IsDesignMode Then
        Return "(InviteOpenPeriodText Value)"
      Else
        ' Yields Nothing when there is no lookup object.
        Return PupilConsent5ServiceType_ServiceTypeLK?.InviteOpenPeriodText
      End If
    End Get
  End Property

  ''' <summary>
  ''' Invite Open Period Text (4000)
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_InviteOpenPeriodText_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "InviteOpenPeriodText".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_InviteOpenPeriodText), result) Then result = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Visibility of the invite period text follows the override-then-emptiness rule.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_InviteOpenPeriodText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_InviteOpenPeriodText))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode blank or missing text hides the field.
            If PupilConsent5ServiceType_InviteOpenPeriodText = "" Then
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
  ''' Invite Notification Frequency
  ''' </summary>
  <VSEditor("tblServiceType", "InviteNotificationFrequency")>
  Public ReadOnly Property PupilConsent5ServiceType_InviteNotificationFrequency As System.Byte
    Get
      ' Design mode returns the fixed byte 1.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' A missing lookup gives 0 rather than Nothing.
        Return If(PupilConsent5ServiceType_ServiceTypeLK?.InviteNotificationFrequency, CByte(0))
      End If
    End Get
  End Property

  ''' <summary>
  ''' Invite Notification Frequency
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_InviteNotificationFrequency_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "InviteNotificationFrequency".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_InviteNotificationFrequency), result) Then result = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' With no override this byte field is shown in every mode, whatever its value.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_InviteNotificationFrequency_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_InviteNotificationFrequency))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches return True, so ViewMode has no effect here.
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
  ''' Manager
  ''' </summary>
  <VSEditor("tblServiceType", "Manager")>
  Public ReadOnly Property PupilConsent5ServiceType_Manager As System.Nullable(Of System.Guid)
    Get
      ' The fixed Guid converts into the nullable return type, so it has a value in design mode.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Stays nullable: a missing lookup or an unset manager gives a result without a value.
        Return PupilConsent5ServiceType_ServiceTypeLK?.Manager
      End If
    End Get
  End Property

  ''' <summary>
  ''' Manager
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_Manager_Label As String
    Get
      Dim result = ""
      ' The caption falls back to the language entry "Manager".
      If Not UserGetLabelDsc(NameOf(PupilConsent5ServiceType_Manager), result) Then result = XperiosLanguage.GetLanguageString("Manager", "Manager")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' As with Department, visibility tests HasValue because the property is nullable.
  ''' </summary>
  Public ReadOnly Property PupilConsent5ServiceType_Manager_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PupilConsent5ServiceType_Manager))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a manager without a value hides the field; other modes show it.
            If Not PupilConsent5ServiceType_Manager.HasValue Then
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

End Class
