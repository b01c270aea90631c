Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SignupRequestViewModel


#Region "Customer ID Fields"


  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderAPIUrl
  <VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderAPIUrl As String
    Get

      ' Return The Paymente Provider URL
      If Bootstrapper.IsDesignMode Then
        ' In design mode a fixed placeholder is returned and the customer lookup is never read,
        ' so the designer shows the field filled and visible in view mode.
        Return "(PaymentProviderAPIUrl Value)"
      End If

      ' The null-conditional read returns Nothing when no customer lookup is loaded, instead of
      ' throwing.
      Return CustomerID_CustomerLK?.PaymentProviderAPIUrl


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      ' The hook key keeps the CustomerID_ prefix while the language key drops it, so a per-view
      ' override and the shared translation are looked up under different names.
      If Not UserGetLabelDsc("CustomerID_PaymentProviderAPIUrl", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIUrl")
        ' An explicit Hide or Show from the user hook overrides the default rules below,
        ' including the rule that shows every field outside view mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Any mode other than View counts as editing here, so the field is shown even when
        ' empty. In view mode, VB string comparison treats Nothing as equal to "", so a missing
        ' customer lookup or a null column hides the field just as an empty string does.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderAPIUrl <> "")
      End Select
      ' Reached only when the hook returns a value other than Hide, Show or Notspecified. The
      ' field is then hidden.
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderPortalUrl
  <VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderPortalUrl As String
    Get

      ' Return The Paymente Provider URL
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderPortalUrl Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The view-mode test treats that the
      ' same as an empty string.
      Return CustomerID_CustomerLK?.PaymentProviderPortalUrl


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      ' Same label lookup as the API URL: the override uses the prefixed name and the
      ' translation uses the bare name.
      If Not UserGetLabelDsc("CustomerID_PaymentProviderPortalUrl", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderPortalUrl")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Outside view mode the portal URL is shown even when empty. In view mode Nothing and ""
        ' both hide it.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderPortalUrl <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderClientKey
  <VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderClientKey As String
    Get

      ' Return The Paymente Provider Client Key
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderClientKey Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentProviderClientKey


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderClientKey_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentProviderClientKey", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderClientKey", "Payment Provider Client Key")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderClientKey_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderClientKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderClientKey <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderServiceKey
  <VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderServiceKey As String
    Get

      ' Return The Paymente Provider Service Key
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderServiceKey Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentProviderServiceKey


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentProviderServiceKey", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderServiceKey", "Payment Provider Service Key")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderServiceKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderServiceKey <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderPassword
  <VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)> _
  Public ReadOnly Property CustomerID_PaymentProviderPassword As String
    Get

      ' Return The Paymente Provider Password
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderPassword Value)"
      End If

      Return CustomerID_CustomerLK?.PaymentProviderPassword


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderPassword_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentProviderPassword", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderPassword", "Payment Provider Password")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderPassword_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderPassword")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Outside view mode the field is shown even when empty. In view mode Nothing and "" both
        ' hide it.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderPassword <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderRef
  <VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderRef As String
    Get

      ' Return The Paymente Provider Ref
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderRef Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentProviderRef


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderRef_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentProviderRef", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderRef", "Payment Provider Ref")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderRef_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderRef <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_APIKey0
  <VSEditor("tblCustomer", "APIKey0")> _
  Public ReadOnly Property CustomerID_APIKey0 As Guid
    Get

      ' Return The Key0 Field
      If Bootstrapper.IsDesignMode Then
        ' Design mode gets a fixed Guid so the designer needs no customer lookup.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return If(CustomerID_CustomerLK?.APIKey0, Guid.Empty)


    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey0_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_APIKey0", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("APIKey0", "APIKey 0")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey0_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_APIKey0")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' APIKey0 is a non-nullable Guid, so unlike APIKey1 and APIKey2 it has no HasValue test
        ' here.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' In view mode APIKey0 is shown whatever its value, unlike every other field here, so
          ' when nothing is specified the ViewMode test above never changes the result.
          Return True
      End Select
      Return False


    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_APIKey1
  <VSEditor("tblCustomer", "APIKey1")> _
  Public ReadOnly Property CustomerID_APIKey1 As Guid?
    Get

      ' Return The Key1 Field
      If Bootstrapper.IsDesignMode Then
        ' The design-mode value is a non-null Guid, so HasValue is True and the designer shows
        ' the field in view mode.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' APIKey1 is nullable, so a missing lookup or a null column stays Nothing and the HasValue
      ' test in view mode hides the field.
      Return CustomerID_CustomerLK?.APIKey1


    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey1_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_APIKey1", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("APIKey1", "APIKey 1")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey1_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_APIKey1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' In view mode only HasValue is tested, so any stored Guid shows the field whatever its
        ' value.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, only visible if not Null
          Return (CustomerID_APIKey1.HasValue)
      End Select
      Return False


    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_APIKey2
  <VSEditor("tblCustomer", "APIKey2")> _
  Public ReadOnly Property CustomerID_APIKey2 As Guid?
    Get

      ' Return The Key2 Field
      If Bootstrapper.IsDesignMode Then
        ' Non-null in design mode, so the field shows in the designer's view mode.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Like APIKey1, a missing lookup or a null column stays Nothing and hides the field in
      ' view mode.
      Return CustomerID_CustomerLK?.APIKey2


    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey2_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_APIKey2", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("APIKey2", "APIKey 2")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey2_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_APIKey2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Only HasValue is tested in view mode, as for APIKey1.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, only visible if not Null
          Return (CustomerID_APIKey2.HasValue)
      End Select
      Return False


    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_Federated
  <VSEditor("tblCustomer", "Federated")> _
  Public ReadOnly Property CustomerID_Federated As Integer
    Get

      ' Return the Federated
      If Bootstrapper.IsDesignMode Then
        ' Design mode uses None, so in view mode the designer hides Federated by the default
        ' rule and formats it as "None".
        Return tblCustomer.FederatedEnum.None
      End If

      Return If(CustomerID_CustomerLK?.Federated, 0)

    End Get
  End Property
  Public ReadOnly Property CustomerID_Federated_Formatted As String
    Get

      Dim FormattedValue As String = ""
      ' A True result from the user hook takes priority. The built-in names below are used only
      ' when it returns False.
      If Not UserGetFormattedValue("CustomerID_Federated", FormattedValue) Then
        ' Values other than None and MyGovScot format as an empty string. The field can still be
        ' visible in view mode, because only None hides it there.
        Select Case CustomerID_Federated
          Case tblCustomer.FederatedEnum.None
            Return "None"
          Case tblCustomer.FederatedEnum.MyGovScot
            Return "MyGovScot"
          Case Else
            Return ""
        End Select
      End If
      ' Reached only after the hook returned True. On the built-in path every Select branch
      ' returns before this line.
      Return FormattedValue
    End Get
  End Property
  Public ReadOnly Property CustomerID_Federated_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      ' The label override key is CustomerID_Federated, while the formatted-value hook and the
      ' per-option visibility use their own keys.
      If Not UserGetLabelDsc("CustomerID_Federated", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("Federated", "Federated")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_Federated_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_Federated")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' In view mode Federated is hidden only when it equals None. Any other value shows the
        ' field, including one that formats as an empty string.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_Federated <> tblCustomer.FederatedEnum.None)
      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property CustomerID_Federated_None_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_Federated_None")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The per-option visibility flags have no default rule based on mode or value. Each
          ' option is shown unless the hook hides it.
          Return True
      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property CustomerID_Federated_MyGovScot_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_Federated_MyGovScot")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as the None option: shown in every mode unless the hook hides it.
          Return True
      End Select
      Return False

    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_CustomerType
  <VSEditor("tblCustomer", "CustomerType")> _
  Public ReadOnly Property CustomerID_CustomerType As Integer
    Get

      ' Return the CustomerType
      If Bootstrapper.IsDesignMode Then
        ' Design mode uses 1, which sets only the first tested bit. The type is then non-zero,
        ' so the designer keeps the field visible in view mode.
        Return 1
      End If

      Return If(CustomerID_CustomerLK?.CustomerType, 0)

    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_Formatted As String
    Get

      Dim FormattedValue As String = ""
      ' When the user hook returns True, the text it left in FormattedValue is returned as is
      ' and none of the flag tests run.
      If Not UserGetFormattedValue("CustomerID_CustomerType", FormattedValue) Then
        ' CustomerType is read as bit flags. Each test that matches appends its text, so several
        ' set bits build one combined string in the order tested, and a type with no matching
        ' bit yields an empty string.
        If (CustomerID_CustomerType And 1) <> 0 Then
          ' The " And " separator is added only once FormattedValue already holds text, so the
          ' first name appended never gets a leading separator.
          If FormattedValue <> "" Then FormattedValue = FormattedValue & " And "
          FormattedValue = FormattedValue & "Invoiced"
        End If
        If (CustomerID_CustomerType And 2) <> 0 Then
          If FormattedValue <> "" Then FormattedValue = FormattedValue & " And "
          FormattedValue = FormattedValue & "Pay as You Go"
        End If
        If (CustomerID_CustomerType And 3) = 3 Then
          If FormattedValue <> "" Then FormattedValue = FormattedValue & " And "
          FormattedValue = FormattedValue & "AnnualCommitment"
        End If
      End If
      ' This holds either the hook's text or the names built above. On the built-in path, a type
      ' matching no tested bit returns "".
      Return FormattedValue
    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      ' The label override is looked up under the same prefixed name that the formatted-value
      ' hook uses.
      If Not UserGetLabelDsc("CustomerID_CustomerType", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("CustomerType", "Customer Type")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CustomerType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' In view mode a type of 0, for which the built-in formatting produces no text, hides
        ' the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_CustomerType <> 0)
      End Select
      Return False

    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_Invoiced_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CustomerType_Invoiced")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Each customer type option is listed regardless of which bits the stored type has
          ' set, unless the hook hides it.
          Return True
      End Select

      Return False

    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_PayAsYouGo_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CustomerType_PayAsYouGo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as the Invoiced option.
          Return True
      End Select

      Return False

    End Get
  End Property
  Public ReadOnly Property CustomerID_CustomerType_AnnualCommitment_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CustomerType_AnnualCommitment")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Same rule as the Invoiced option.
          Return True
      End Select

      Return False

    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_CurrentUserLicences
  <VSEditor("tblCustomer", "CurrentUserLicences")> _
  Public ReadOnly Property CustomerID_CurrentUserLicences As Integer
    Get

      ' Return the CurrentUserLicences
      If Bootstrapper.IsDesignMode Then
        ' Design mode uses 1 so the non-zero test in view mode shows the licence count in the
        ' designer.
        Return 1
      End If

      Return CustomerID_CustomerLK?.CurrentUserLicences

    End Get
  End Property
  Public ReadOnly Property CustomerID_CurrentUserLicences_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_CurrentUserLicences", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("CurrentUserLicences", "Current User Licences")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_CurrentUserLicences_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CurrentUserLicences")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' In view mode a count of 0 hides the field. Any other count shows it, negative values
        ' included.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, only visible if not Null or Zero
          Return (CustomerID_CurrentUserLicences <> 0)
      End Select
      Return False

    End Get
  End Property


  ' ***** Customer Model Reference *****
  ' Property CustomerID_CurrentSupportLicences
  <VSEditor("tblCustomer", "CurrentSupportLicences")> _
  Public ReadOnly Property CustomerID_CurrentSupportLicences As Integer
    Get

      ' Return the CurrentSupportLicences
      If Bootstrapper.IsDesignMode Then
        ' Design mode uses 1 so the support licence count stays visible in the designer's view
        ' mode.
        Return 1
      End If

      Return CustomerID_CustomerLK?.CurrentSupportLicences

    End Get
  End Property
  Public ReadOnly Property CustomerID_CurrentSupportLicences_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_CurrentSupportLicences", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("CurrentSupportLicences", "Current Support Licences")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_CurrentSupportLicences_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_CurrentSupportLicences")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        ' Same rule as user licences: in view mode only a count of 0 hides the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, only visible if not Null or Zero
          Return (CustomerID_CurrentSupportLicences <> 0)
      End Select
      Return False

    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentFundCode
  <VSEditor("tblCustomer", "PaymentFundCode", MaxLength:=100)> _
  Public ReadOnly Property CustomerID_PaymentFundCode As String
    Get

      ' Return The Paymente Fund Code
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentFundCode Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentFundCode


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentFundCode_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentFundCode", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentFundCode", "Payment Fund Code")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentFundCode_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentFundCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentFundCode <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentBudgetCode
  <VSEditor("tblCustomer", "PaymentBudgetCode", MaxLength:=100)> _
  Public ReadOnly Property CustomerID_PaymentBudgetCode As String
    Get

      ' Return The Paymente Budget Code
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentBudgetCode Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentBudgetCode


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentBudgetCode_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentBudgetCode", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentBudgetCode", "Payment Budget Code")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentBudgetCode_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentBudgetCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentBudgetCode <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentVATCode
  <VSEditor("tblCustomer", "PaymentVATCode", MaxLength:=100)> _
  Public ReadOnly Property CustomerID_PaymentVATCode As String
    Get

      ' Return The Paymente VAT Code
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentVATCode Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentVATCode


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentVATCode_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentVATCode", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentVATCode", "Payment VATCode")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentVATCode_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentVATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentVATCode <> "")
      End Select
      Return False


    End Get
  End Property

  ' ***** Customer Model Reference *****
  ' Property CustomerID_PaymentProviderAPIClientKey
  <VSEditor("tblCustomer", "PaymentProviderAPIClientKey", MaxLength:=200)> _
  Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey As String
    Get

      ' Return The Paymente Provider API ClientCode
      If Bootstrapper.IsDesignMode Then
        Return "(PaymentProviderAPIClientKey Value)"
      End If

      ' Returns Nothing when no customer lookup is loaded. The blank test in view mode hides it
      ' then.
      Return CustomerID_CustomerLK?.PaymentProviderAPIClientKey


    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Label As String
    Get
      ' Return The Language String
      Dim Lbl As String = ""
      If Not UserGetLabelDsc("CustomerID_PaymentProviderAPIClientKey", Lbl) Then
        Lbl = XperiosLanguage.GetLanguageString("PaymentProviderAPIClientKey", "Payment Provider APIClient Key")
      End If
      Return Lbl

    End Get
  End Property
  Public ReadOnly Property CustomerID_PaymentProviderAPIClientKey_Visible As Boolean
    Get

      ' Return Visibility Setting
      Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIClientKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

          ' If Nothing is Specified, Applies Default Visibility Rules Based on VM Visibility Rules

          ' If Edit Mode, All Fields are Visible
          If ViewMode <> ViewModeEnum.View Then Return True

          ' If Not Edit Mode, Only Visible if Not Blank.
          Return (CustomerID_PaymentProviderAPIClientKey <> "")
      End Select
      Return False


    End Get
  End Property

#End Region

End Class
