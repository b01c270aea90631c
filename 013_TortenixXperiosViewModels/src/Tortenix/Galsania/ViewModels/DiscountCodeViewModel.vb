' Exposes the columns of the service type reached through ServiceType_ServiceTypeLK as read-only
' view-model properties, so a record card can show each one with a label and a visibility flag.
' Each field uses the same trio of getters. The value getter returns a fixed sample in design mode
' and otherwise reads the linked service type. The Label getter prefers a user-defined label over
' a language string, and the Visible getter asks UserCodeCheckVisibility first and falls back on
' ViewMode. StartDateOption and InvoiceFrequency also have a Formatted getter that turns the
' stored code into text unless UserGetFormattedValue supplies it, plus per-option Visible flags.
' None of the getters assigns a field, so they can be read in any order, and Option Strict Off
' lets the nullable results of the ?. reads be returned as Boolean, Byte and Integer without
' explicit conversions.
Option Strict Off
Option Explicit On
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class DiscountCodeViewModel
  Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region " Merge Codes "

  ''' <summary>
  ''' Every Visible property in this class follows the same rule. A user's Hide or Show setting
  ''' wins. Any other setting value hides the field. With no setting, the view mode decides, and on
  ''' screen the current value may decide too.
  ''' </summary>
  Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
    Get
      ' UserCodeCheckVisibility is asked on every read with a literal code, the property name
      ' without its _Visible suffix; renaming the property leaves that code, and any user settings
      ' stored under it, unchanged.
      Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
        ' The user setting is checked before ViewMode, so a Hide setting removes the field even on
        ' screen with a value, and a Show setting keeps it even when it is empty.
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Only the no-setting case reaches this ViewMode test, and only OnScreen looks at the
          ' value itself.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
            ' The VB = operator treats Nothing as equal to "", so on screen both null text and
            ' empty text hide the field. In other view modes the field shows even when it is
            ' empty.
            Return Not (Me.ServiceType_OfferAcceptanceInfo = "")
          Else
            ' Example: with no setting, a view mode other than OnScreen and no linked service
            ' type, the value is Nothing, but this branch still returns True.
            Return True
          End If
        ' Any visibility state other than the three handled above hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region


  ''' <summary>
  ''' The attribute names the tblServiceType column WithdrawalEmailText with MaxLength 4000; the
  ''' property has only a getter, so nothing in this view model writes the column through it.
  ''' </summary>
  <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
  Public ReadOnly Property ServiceType_WithdrawalEmailText As String
    Get
      ' In design mode a fixed sample is returned and the lookup is never read, so the designer
      ' needs no linked service type.
      If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
      ' The ?. operator yields Nothing when no service type is linked, so the text is Nothing in
      ' that case.
      Return Me.ServiceType_ServiceTypeLK?.WithdrawalEmailText
    End Get
  End Property

  ''' <summary>
  ''' Example: with no user label and no language entry replacing it, this returns "Withdrawal Email
  ''' Text"; a user label under "ServiceType_WithdrawalEmailText" replaces it in every view mode,
  ''' since no ViewMode test is made here.
  ''' </summary>
  Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
    Get
      Dim vRet As String = ""
      ' A user-defined label wins. Otherwise the language string keyed by the bare field name is
      ' used, with the English text as the fallback. The user code is a literal, so renaming the
      ' property does not rename the code.
      If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Example: with no user setting in OnScreen mode, an email text of Nothing or "" returns False,
  ''' and any other text, even a single space, returns True.
  ''' </summary>
  Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
            Return Not (Me.ServiceType_WithdrawalEmailText = "")
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' The design-time sample is False, yet the designer still shows the flag, because the Visible
  ''' getter below does not read the value.
  ''' </summary>
  <VSEditor("tblServiceType", "DirectPurchase")>
  Public ReadOnly Property ServiceType_DirectPurchase As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.DirectPurchase
    End Get
  End Property

  ''' <summary>
  ''' The English fallback is the bare column name split at its capitals; every label in this region
  ''' follows that pattern except the ProgressActivities ones, whose fallbacks say "Pupils".
  ''' </summary>
  Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_DirectPurchase", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Trace: Hide gives False, Show gives True, no setting gives True in every ViewMode, and any
  ''' other enum value gives False, whatever DirectPurchase holds.
  ''' </summary>
  Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          ' With no user setting, a Boolean flag shows in every view mode, including when it is
          ' False. Only a Hide setting, or an unhandled setting value, removes it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' UseOfferProcess is read on its own; no getter here ties it to OfferAcceptanceInfo or to the
  ''' offer-email flag further down.
  ''' </summary>
  <VSEditor("tblServiceType", "UseOfferProcess")>
  Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.UseOfferProcess
    End Get
  End Property

  Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_UseOfferProcess", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Same outcome table as ServiceType_DirectPurchase_Visible, but the setting code differs, so
  ''' each flag can be hidden on its own.
  ''' </summary>
  Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' The design-time sample is False, as it is for every Boolean field in this class.
  ''' </summary>
  <VSEditor("tblServiceType", "ProgressSchedules")>
  Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.ProgressSchedules
    End Get
  End Property

  ''' <summary>
  ''' The fallback "Progress Schedules" keeps the column's own words, unlike the ProgressActivities
  ''' labels below.
  ''' </summary>
  Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressSchedules", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' ProgressActivities, ProgressActivitiesAutomatically, ProgressActivitiesDiscountsReApply,
  ''' ProgressActivitiesReminderPeriod and ProgressActivitiesTimeLimit are separate columns of the
  ''' same service type; each is read and shown independently here.
  ''' </summary>
  <VSEditor("tblServiceType", "ProgressActivities")>
  Public ReadOnly Property ServiceType_ProgressActivities As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.ProgressActivities
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivities_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressActivities", vRet) Then
        ' The language key stays "ProgressActivities" even though the English fallback reads
        ' "Progress Pupils". Translations and user labels are looked up by the key, not by the
        ' text.
        vRet = GalsaniaLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' The visibility code keeps the column-based name "ServiceType_ProgressActivities", so a user
  ''' setting must use that code and not the "Progress Pupils" wording shown to users.
  ''' </summary>
  Public ReadOnly Property ServiceType_ProgressActivities_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
  Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", vRet) Then
        ' As in the ProgressActivities label, "Pupils" appears in the fallback text while the
        ' language key stays "ProgressActivitiesAutomatically".
        vRet = GalsaniaLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Held as an Integer, unlike the Byte time limit and overrun below, so it is not limited to 0
  ''' through 255.
  ''' </summary>
  <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
  Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
    Get
      ' The design-time sample is nonzero, so it passes the on-screen zero check in the Visible
      ' property.
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' This is the only numeric field in the class whose visibility tests its value; the time limit
  ''' and the overrun show with no setting whatever they hold.
  ''' </summary>
  Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
            ' On screen, a period of 0 counts as unset and hides the field. Other view modes show
            ' the field even when the period is 0.
            Return Not (Me.ServiceType_ProgressActivitiesReminderPeriod = 0)
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' A Byte, so the value runs from 0 through 255; the design-time sample is 1.
  ''' </summary>
  <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
  Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Unlike the reminder period, a time limit of 0 is not hidden on screen when no setting exists.
  ''' </summary>
  Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' The value is a Byte bit set that only the Formatted getter below decodes; this getter returns
  ''' the raw number.
  ''' </summary>
  <VSEditor("tblServiceType", "StartDateOption")>
  Public ReadOnly Property ServiceType_StartDateOption As Byte
    Get
      ' The design-time sample has only bit 1 set, so the designer shows "Start ASAP" unless a
      ' user formatted value applies.
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.ServiceType_ServiceTypeLK?.StartDateOption
    End Get
  End Property

  ''' <summary>
  ''' Example: a stored 6 sets bits 2 and 4, so the bit-1 test adds nothing, the bit-2 test writes
  ''' "Start of Term or Half Term" with no separator, and the bit-4 test appends " And Start Next
  ''' Term".
  ''' </summary>
  Public ReadOnly Property ServiceType_StartDateOption_Formatted() As String
    Get
      Dim vRet As String = ""
      ' When UserGetFormattedValue returns True, vRet is returned as that call leaves it, and no
      ' bits are decoded.
      If Not UserGetFormattedValue("ServiceType_StartDateOption", vRet) Then
        ' StartDateOption is a bit set. The values 1, 2 and 4 each add one phrase, always in this
        ' order and joined with " And ". For example, 5 gives "Start ASAP And Start Next Term", 7
        ' gives all three phrases, and 0 gives an empty string. Bits above 4 add nothing.
        If (Me.ServiceType_StartDateOption And 1) = 1 Then
          ' The separator is added only after an earlier bit has already written text, so the
          ' result never starts with " And ".
          If vRet <> "" Then
            vRet &= " And "
          End If
          vRet &= "Start ASAP"
        End If
        ' Each bit is tested on its own rather than as an ElseIf, so several set bits give several
        ' phrases.
        If (Me.ServiceType_StartDateOption And 2) = 2 Then
          If vRet <> "" Then
            vRet &= " And "
          End If
          vRet &= "Start of Term or Half Term"
        End If

        ' Bit 4 is tested last, so "Start Next Term" always ends the text when that bit is set.
        If (Me.ServiceType_StartDateOption And 4) = 4 Then
          If vRet <> "" Then
            vRet &= " And "
          End If
          vRet &= "Start Next Term"
        End If
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_StartDateOption_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_StartDateOption", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("StartDateOption", "Start Date Option")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Visibility does not read the value, so a StartDateOption of 0 still shows by default, next to
  ''' an empty formatted text.
  ''' </summary>
  Public ReadOnly Property ServiceType_StartDateOption_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible() As Boolean
    Get
      ' Each start-date option's visibility defaults to shown in every view mode. It does not
      ' check whether that option's bit is set or whether the parent field is visible.
      Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' As with StartASAP, no ViewMode test is made, so this flag reads the same on screen and in
  ''' other view modes.
  ''' </summary>
  Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Only a Hide setting, or an enum value outside the three handled ones, returns False here.
  ''' </summary>
  Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' A Byte whose design-time sample is 1; its Visible getter ignores the value, so 0 shows too.
  ''' </summary>
  <VSEditor("tblServiceType", "StartDateOverrun")>
  Public ReadOnly Property ServiceType_StartDateOverrun As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.ServiceType_ServiceTypeLK?.StartDateOverrun
    End Get
  End Property

  Public ReadOnly Property ServiceType_StartDateOverrun_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_StartDateOverrun", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_StartDateOverrun_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' MaxLength 1 in the attribute fits the one-character codes "T" and "Y" that the Formatted
  ''' getter decodes.
  ''' </summary>
  <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
  Public ReadOnly Property ServiceType_InvoiceFrequency As String
    Get
      ' The design-time code "T" formats as "Termly" and passes the on-screen empty check.
      If Bootstrapper.IsDesignMode Then Return "T"
      Return Me.ServiceType_ServiceTypeLK?.InvoiceFrequency
    End Get
  End Property

  ''' <summary>
  ''' Example: "Y" formats as "Yearly" and "M" as an empty string, unless a user formatted value is
  ''' returned first.
  ''' </summary>
  Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted() As String
    Get
      Dim vRet As String = ""
      If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", vRet) Then
        ' The Nothing test yields the same empty text the Case Else branch would, before any Case
        ' is compared.
        If Me.ServiceType_InvoiceFrequency Is Nothing Then
          vRet = ""
        Else
          ' Only "T" and "Y" have text. Any other code formats as an empty string, the same as
          ' Nothing.
          Select Case Me.ServiceType_InvoiceFrequency
            Case "T"
              vRet = "Termly"
            Case "Y"
              vRet = "Yearly"
            Case Else
              vRet = ""
          End Select
        End If
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_InvoiceFrequency_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_InvoiceFrequency_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
            ' The VB = operator treats Nothing as equal to "", so on screen the field is hidden
            ' both when no code is present and when the code is empty. A code other than "T" or
            ' "Y" still counts as present here, even though its formatted text is empty.
            Return Not (Me.ServiceType_InvoiceFrequency = "")
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible() As Boolean
    Get
      ' The Termly and Yearly entries default to shown whatever the current code is, and
      ' independently of the parent field's visibility.
      Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Yearly's flag is read under its own code, so hiding Termly leaves Yearly shown.
  ''' </summary>
  Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  <VSEditor("tblServiceType", "AutoSchedule")>
  Public ReadOnly Property ServiceType_AutoSchedule As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.AutoSchedule
    End Get
  End Property

  Public ReadOnly Property ServiceType_AutoSchedule_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_AutoSchedule", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_AutoSchedule_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
  Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", vRet) Then
        ' The fallback text is "Progress Pupils Discounts Re Apply", with "Re Apply" split at the
        ' capital A of the column name.
        vRet = GalsaniaLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' This offer-email flag is independent of UseOfferProcess in this view model; each one has its
  ''' own value, label and visibility code.
  ''' </summary>
  <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
  Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
    End Get
  End Property

  Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' AllowOrganisations and AllowIndividuals are separate flags; both may be True or both False,
  ''' and nothing here checks one against the other.
  ''' </summary>
  <VSEditor("tblServiceType", "AllowOrganisations")>
  Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.AllowOrganisations
    End Get
  End Property

  Public ReadOnly Property ServiceType_AllowOrganisations_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_AllowOrganisations", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_AllowOrganisations_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  <VSEditor("tblServiceType", "AllowIndividuals")>
  Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.AllowIndividuals
    End Get
  End Property

  Public ReadOnly Property ServiceType_AllowIndividuals_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_AllowIndividuals", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' Same default as AllowOrganisations: with no setting it shows in every view mode, so a card can
  ''' show both flags as False side by side.
  ''' </summary>
  Public ReadOnly Property ServiceType_AllowIndividuals_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  <VSEditor("tblServiceType", "TeacherActivityType")>
  Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
    Get
      ' Design mode returns a non-null Guid, so HasValue is True there and the on-screen check
      ' passes.
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The ?. on a Guid? yields a Guid?, so a missing service type and a service type without an
      ' activity type both give a value whose HasValue is False.
      Return Me.ServiceType_ServiceTypeLK?.TeacherActivityType
    End Get
  End Property

  Public ReadOnly Property ServiceType_TeacherActivityType_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_TeacherActivityType", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
      End If
      Return vRet
    End Get
  End Property

  Public ReadOnly Property ServiceType_TeacherActivityType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
            ' Only presence is tested here. On screen, a missing type hides the field and any Guid
            ' shows it. Other view modes always show it.
            Return Me.ServiceType_TeacherActivityType.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' A Boolean read like the other flags; its label and visibility both use the code
  ''' "ServiceType_SendNewApplicationToTeacherEmail".
  ''' </summary>
  <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
  Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail
    End Get
  End Property

  Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label() As String
    Get
      Dim vRet As String = ""
      If Not UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", vRet) Then
        vRet = GalsaniaLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
      End If
      Return vRet
    End Get
  End Property

  ''' <summary>
  ''' With no setting this flag shows in every view mode, and only Hide or an unhandled enum value
  ''' hides it, whatever the flag holds.
  ''' </summary>
  Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.OnScreen Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
End Namespace
