' Supplies read-only, display-ready values for a pupil report screen. Each value is read through
' one of two lookup objects, GroupMemberID_GroupMemberLK or ReportPeriod_ReportPeriodLK, and a
' fixed sample is returned instead whenever Bootstrapper.IsDesignMode is set. Most fields come as
' a set: the value, a _Label string, and a _Visible flag, and two dates also get a _Formatted
' string. Labels, formatted text and visibility each ask a per-field hook first, keyed by the
' property's own name, and use a built-in default only when the hook declines. Visibility and
' formatting read the value properties again, so every such read goes back through the lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

#Region "Properties"
  ' Data Binding Properties - auto-generated from Property Binding Table - do not modify this. 

  ' Property Bindings for tblServiceType/GroupMemberID
  ' =====================================================

  <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
  Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
    Get
      ' The design-mode check comes before the lookup, so a designer shows placeholder text
      ' without any loaded record; because the placeholder is non-empty, the Update-mode blank
      ' test further down would treat it as filled.
      If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"

      ' The null-conditional gives Nothing instead of raising an error when no group member lookup
      ' is present, so the bound text is simply absent.
      Return Me.GroupMemberID_GroupMemberLK?.ServiceTypeDsc

    End Get
  End Property
  ''' <summary>
  ''' Label resolution is the same for every field here: the per-field override wins, and the
  ''' language table with an English default is the fallback.
  ''' </summary>
  Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
    Get
      ' sLang starts empty, so if the override reports success without filling it, the label comes
      ' out blank rather than Nothing.
      Dim sLang As String = ""
      ' The key passed is the full property name, so an override can target this field on this
      ' view model alone, while the language fallback is keyed by the bare column name and can be
      ' shared with other screens.
      If Me.UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
    Get
      ' The hook's answer decides visibility first; only when it returns Notspecified does the
      ' view mode and the field's own value come into play.
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no explicit rule, Update mode hides a field that holds nothing to show, while every
        ' other mode shows it, even when it is empty.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' VB string "=" treats Nothing and "" as equal, so a missing lookup, which gives
            ' Nothing, and a blank description both hide the field; a value such as "Term" keeps
            ' it visible.
            Return If(Me.GroupMemberID_ServiceTypeDsc = "", False, True)
          Else
            Return True
          End If
        ' Any value of the enum other than the three handled above hides the field, so a new enum
        ' member is hidden by default.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the text fields, this attribute carries no MaxLength, because the value is a Byte.
  ''' </summary>
  <VSEditor("tblServiceType", "ServiceTypeCategory")>
  Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
    Get
      ' A design sample of 1 gives the designer a non-zero number to lay out.
      If Bootstrapper.IsDesignMode Then Return 1

      Return Me.GroupMemberID_GroupMemberLK?.ServiceTypeCategory

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Both branches yield True, so with no explicit rule a category value is shown in every
          ' view mode; a Byte has no empty state to test.
          If Me.ViewMode = ViewModes.Update Then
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
  ''' The source column sits in tblServiceType, per the attribute, but the value is read from the
  ''' group member lookup like the others.
  ''' </summary>
  <VSEditor("tblServiceType", "UseOfferProcess")>
  Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Return Me.GroupMemberID_GroupMemberLK?.UseOfferProcess

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_UseOfferProcess", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' As with the category, a Boolean has no blank state, so the Update branch does not test
          ' the value.
          If Me.ViewMode = ViewModes.Update Then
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
  ''' The editor attribute limits this field to one character.
  ''' </summary>
  <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
  Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(InvoiceFrequency Value)"

      Return Me.GroupMemberID_GroupMemberLK?.InvoiceFrequency

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_InvoiceFrequency", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' A single-character code that is blank or missing hides the field in Update mode; any
            ' one character, such as "M", shows it.
            Return If(Me.GroupMemberID_InvoiceFrequency = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "DirectPurchase")>
  Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Return Me.GroupMemberID_GroupMemberLK?.DirectPurchase

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_DirectPurchase", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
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
  ''' The attribute names tblContact here, yet the value still comes from the same group member
  ''' lookup, so it gives no clue about which object supplies the data.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property GroupMemberID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"

      Return Me.GroupMemberID_GroupMemberLK?.FirstName

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_FirstName_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_FirstName", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' A missing first name hides the field in Update mode in the same way as a blank one,
            ' because of the Nothing-equals-empty rule.
            Return If(Me.GroupMemberID_FirstName = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property GroupMemberID_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"

      ' The last name follows the first name's pattern, with the same 30-character limit on the
      ' editor.
      Return Me.GroupMemberID_GroupMemberLK?.LastName

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LastName_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_LastName", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            Return If(Me.GroupMemberID_LastName = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a contact-level Boolean surfaced through the group member lookup.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False

      Return Me.GroupMemberID_GroupMemberLK?.BlockAllCommunication

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_BlockAllCommunication", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' There is no emptiness test for this Boolean, so without an override it stays visible
          ' in every mode.
          If Me.ViewMode = ViewModes.Update Then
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
  ''' This Guid? field and those like it can be Nothing, so their visibility checks below use Is
  ''' Nothing instead of comparing to "".
  ''' </summary>
  <VSEditor("tblGroupMember", "ProgressedFrom")>
  Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
    Get
      ' Design mode returns a parsed, fixed Guid, so the nullable field has a value on the design
      ' surface.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Me.GroupMemberID_GroupMemberLK?.ProgressedFrom

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_ProgressedFrom", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' The Is Nothing test hides the field in Update mode only when no Guid is present; any
            ' Guid value, whatever it is, keeps it visible.
            Return If(Me.GroupMemberID_ProgressedFrom Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "ProgressedTo")>
  Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' This is the counterpart of ProgressedFrom and shares the same null rules and visibility
      ' rules.
      Return Me.GroupMemberID_GroupMemberLK?.ProgressedTo

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_ProgressedTo", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            Return If(Me.GroupMemberID_ProgressedTo Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This nullable date has an extra _Formatted property, because bound controls need text in a
  ''' fixed pattern.
  ''' </summary>
  <VSEditor("tblGroupMember", "ProgressedNotification")>
  Public ReadOnly Property GroupMemberID_ProgressedNotification As Date?
    Get
      ' The string literal is turned into Date? by VB's implicit conversion, which gives the
      ' designer a sample date.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

      Return Me.GroupMemberID_GroupMemberLK?.ProgressedNotification

    End Get
  End Property
  ''' <summary>
  ''' Formatting gives the per-field hook the first say, in the same way as labels, before the
  ''' built-in date pattern is used.
  ''' </summary>
  Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
    Get
      Dim sLang As String = ""
      ' When the hook declines and a date is present, the pattern is a two-digit day, the current
      ' UI culture's abbreviated month name, and a two-digit year.
      If Me.UserGetFormattedValue("GroupMemberID_ProgressedNotification", sLang) = False Then
        ' The null check keeps a missing date as an empty string instead of letting String.Format
        ' render a blank value.
        If Me.GroupMemberID_ProgressedNotification IsNot Nothing Then
          sLang = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_ProgressedNotification)
        End If
      End If
      ' The result is "" when the hook declines and there is no date, so bindings never receive
      ' Nothing from this property.
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_ProgressedNotification", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' Visibility tests the raw Date? value, not the formatted text, so a hook that returns
            ' blank text does not hide the field.
            Return If(Me.GroupMemberID_ProgressedNotification Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The spelling "Transfered" matches the column name in the attribute and the label key, so
  ''' renaming it would break the binding and the language lookup.
  ''' </summary>
  <VSEditor("tblGroupMember", "TransferedFrom")>
  Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Me.GroupMemberID_GroupMemberLK?.TransferedFrom

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_TransferedFrom", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' As with the progression Guids, a missing transfer reference hides the field only in
            ' Update mode.
            Return If(Me.GroupMemberID_TransferedFrom Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblGroupMember", "TransferedTo")>
  Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' This reads the outbound transfer reference, which is nullable in the same way as
      ' TransferedFrom.
      Return Me.GroupMemberID_GroupMemberLK?.TransferedTo

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_TransferedTo", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedTo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            Return If(Me.GroupMemberID_TransferedTo Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute points at tblGroup, but the value is still taken from the group member lookup.
  ''' </summary>
  <VSEditor("tblGroup", "LedgerCode")>
  Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' LedgerCode is a Guid?; the readable text for it is exposed separately by LedgerCodeDsc.
      Return Me.GroupMemberID_GroupMemberLK?.LedgerCode

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_LedgerCode", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            Return If(Me.GroupMemberID_LedgerCode Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
  Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"

      Return Me.GroupMemberID_GroupMemberLK?.LedgerCodeDsc

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", sLang) = False Then
        ' The default label "Ledger Code" is the same as LedgerCode's, so without an override both
        ' fields show the same caption.
        sLang = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' Because this field is text, it uses the "" test; a missing lookup and a blank
            ' description both hide it in Update mode.
            Return If(Me.GroupMemberID_LedgerCodeDsc = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This reference string has the same 50-character editor limit as the description.
  ''' </summary>
  <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
  Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"

      Return Me.GroupMemberID_GroupMemberLK?.LedgerCodeRef

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_LedgerCodeRef", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            Return If(Me.GroupMemberID_LedgerCodeRef = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The attribute marks this Guid? as coming from tblCentre.
  ''' </summary>
  <VSEditor("tblCentre", "Area")>
  Public ReadOnly Property GroupMemberID_Area As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      Return Me.GroupMemberID_GroupMemberLK?.Area

    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Area_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("GroupMemberID_Area", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("Area", "Area")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property GroupMemberID_Area_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("GroupMemberID_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' Area follows the nullable Guid rule: it is hidden in Update mode only when absent.
            Return If(Me.GroupMemberID_Area Is Nothing, False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' Property Bindings for tblReportPeriod/ReportPeriod
  ' =====================================================

  <VSEditor("tblReportPeriod", "ReportPeriodDsc", MaxLength:=100)>
  Public ReadOnly Property ReportPeriod_ReportPeriodDsc As String
    Get
      ' From here on the values come from the report period lookup, not the group member lookup,
      ' so the two sets can be present or absent independently.
      If Bootstrapper.IsDesignMode Then Return "(ReportPeriodDsc Value)"

      Return Me.ReportPeriod_ReportPeriodLK?.ReportPeriodDsc

    End Get
  End Property
  Public ReadOnly Property ReportPeriod_ReportPeriodDsc_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("ReportPeriod_ReportPeriodDsc", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ReportPeriodDsc", "Report Period")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property ReportPeriod_ReportPeriodDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ReportPeriod_ReportPeriodDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = ViewModes.Update Then
            ' A blank or missing period description hides the field in Update mode.
            Return If(Me.ReportPeriod_ReportPeriodDsc = "", False, True)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the group member Guids, this property is a non-nullable Guid, so it needs a default
  ''' when the lookup is missing.
  ''' </summary>
  <VSEditor("tblReportPeriod", "ServiceType")>
  Public ReadOnly Property ReportPeriod_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' The two-argument If returns the lookup's ServiceType when present and Guid.Empty when the
      ' lookup is Nothing, so the property never has to hold Nothing.
      Return If(Me.ReportPeriod_ReportPeriodLK?.ServiceType, Guid.Empty)

    End Get
  End Property
  Public ReadOnly Property ReportPeriod_ServiceType_Label As String
    Get
      Dim sLang As String = ""
      If Me.UserGetLabelDsc("ReportPeriod_ServiceType", sLang) = False Then
        sLang = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return sLang
    End Get
  End Property
  Public ReadOnly Property ReportPeriod_ServiceType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ReportPeriod_ServiceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With a non-nullable value there is nothing to test, so both view-mode branches show
          ' the field.
          If Me.ViewMode = ViewModes.Update Then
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
  ''' FromDate is a non-nullable Date, unlike ProgressedNotification.
  ''' </summary>
  <VSEditor("tblReportPeriod", "FromDate")>
  Public ReadOnly Property ReportPeriod_FromDate As Date
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

      ' A missing report period lookup yields Date.MinValue through the If fallback, not Nothing.
      Return If(Me.ReportPeriod_ReportPeriodLK?.FromDate, Date.MinValue)

    End Get
  End Property
  ''' <summary>
  ''' Unlike the nullable date's formatter, this one has no presence check, because the value always
  ''' exists.
  ''' </summary>
  Public ReadOnly Property ReportPeriod_FromDate_Formatted As String
    Get
      Dim sLang As String = ""
      If Me.UserGetFormattedValue("ReportPeriod_FromDate", sLang) = False Then
        ' When the lookup is missing, this formats Date.MinValue, so the text shows the earliest
        ' representable date rather than being blank.
        sLang = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportPeriod_FromDate)
      End If
      Return sLang
    End Get
  End Property

#End Region

End Class
