' Exposes one configuration record to a data-bound record card, giving each setting a value
' property and companion _Label, _Visible and _ToolTip properties, plus _IsChecked or _Formatted
' for some settings, all keyed by the same column-name string. Value getters read from ItemModel
' when one is loaded, otherwise fetch the setting by name from LKConfigurationViewModel, and
' return fixed values in design mode. Setters write into ItemModel through ChangePropertyValue,
' raise change notification only when it reports a change, and then record the edit with
' PropertyModified. Label, tooltip, visibility and formatted text each ask a user-level hook first
' and fall back to generated defaults only when the hook supplies nothing.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ConfigurationViewModel
  Inherits RecordCardBaseViewModel(Of ConfigurationModel)

#Region "Reference Properties"

#End Region

#Region "User Properties"
#Region "EmailTemplateScheduledPaymentAmended"
  ''' <summary>
  ''' Visibility is decided in two layers. UserCodeCheckVisibility can force the field shown (Yes)
  ''' or hidden (No), and any other result falls through to a ViewMode default. In Entry mode an
  ''' unset template is hidden, so with EmailTemplateScheduledPaymentAmended = Nothing the result is
  ''' False. In every other view mode the field shows.
  ''' </summary>
  Public ReadOnly Property EmailTemplateScheduledPaymentAmended_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EmailTemplateScheduledPaymentAmended")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          ' This default rule is reached only when the user hook expressed no preference either
          ' way.
          Select Case ViewMode
            Case ViewModeEnum.Entry
              ' The test reads through the value property, so it sees the same source order as the
              ' getter: ItemModel first, then the lookup view model.
              If EmailTemplateScheduledPaymentAmended Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  ''' <summary>
  ''' UserDefinedToolTip supplies a custom tooltip. An empty result selects the generated "Enter
  ''' ..." text instead, and VB's = comparison also treats Nothing as equal to "".
  ''' </summary>
  Public ReadOnly Property EmailTemplateScheduledPaymentAmended_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("EmailTemplateScheduledPaymentAmended")
      If ReturnValue = "" Then
        ReturnValue = "Enter EmailTemplateScheduledPaymentAmended"
      End If
      Return ReturnValue
    End Get
  End Property

#End Region

#Region "EmailTemplateRefundSuccess"
  ''' <summary>
  ''' The VSEditor attribute carries the tblConfiguration table and column name. The same string is
  ''' the key passed to every hook, notification and lookup in this region, so a rename must change
  ''' all of them together.
  ''' </summary>
  <VSEditor("tblConfiguration", "EmailTemplateRefundSuccess")>
  Public Property EmailTemplateRefundSuccess As Guid?
    Get
      ' Design mode returns a fixed Guid before ItemModel or the lookup view model is touched, so
      ' no loaded record is needed there.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The loaded ItemModel wins. Only when no model is present is the value fetched by name from
      ' LKConfigurationViewModel, and with neither source the result is Nothing.
      If ItemModel IsNot Nothing Then
        ' Both branches of this If yield the model's own value, so a Nothing in the model passes
        ' straight through.
        Return If(ItemModel.EmailTemplateRefundSuccess IsNot Nothing, ItemModel.EmailTemplateRefundSuccess, Nothing)
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateRefundSuccess")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' The setter dereferences ItemModel without the getter's fallbacks, so it needs a loaded
      ' model. oldValue is read before ChangePropertyValue runs, so PropertyModified receives the
      ' value from before the edit.
      Dim oldValue = ItemModel.EmailTemplateRefundSuccess
      ' RaisePropertyChanged fires only when ChangePropertyValue returns True.
      If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateRefundSuccess, value, "EmailTemplateRefundSuccess") Then
        RaisePropertyChanged("EmailTemplateRefundSuccess")
      End If
      ' PropertyModified runs whether or not ChangePropertyValue reported a change.
      PropertyModified(Of Guid?)("EmailTemplateRefundSuccess", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills ReturnValue through its second argument and returns True when a user
  ''' label exists. On False, EnsembleViewModel.GetTextString looks up text by key, with the spaced
  ''' English name as the default.
  ''' </summary>
  Public ReadOnly Property EmailTemplateRefundSuccess_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("EmailTemplateRefundSuccess", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("EmailTemplateRefundSuccess", "Email Template Refund Success")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Exposes the nullable template as a checkbox: checked means a Guid is present.
  ''' </summary>
  Public Property EmailTemplateRefundSuccess_IsChecked As Boolean
    Get
      Return EmailTemplateRefundSuccess IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (EmailTemplateRefundSuccess IsNot Nothing)
      ' Only unchecking acts. It clears the value through the property setter, so the model update
      ' and the value's own PropertyModified also run. Checking leaves the value as it was, so the
      ' getter stays False until a template is actually assigned.
      If Not value Then
        EmailTemplateRefundSuccess = Nothing
      Else
      End If
      ' _Visible is re-raised because, in Entry mode, visibility depends on the same null test
      ' that clearing may have just changed.
      RaisePropertyChanged("EmailTemplateRefundSuccess_IsChecked")
      RaisePropertyChanged("EmailTemplateRefundSuccess_Visible")
      ' oldValue here is the checked state before the call. For example, unchecking a field that
      ' held a Guid records True.
      PropertyModified(Of Boolean)("EmailTemplateRefundSuccess_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Follows the same two-layer rule as the other template fields. Under the default rule, an
  ''' unassigned refund-success template is hidden only while ViewMode is Entry.
  ''' </summary>
  Public ReadOnly Property EmailTemplateRefundSuccess_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EmailTemplateRefundSuccess")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              If EmailTemplateRefundSuccess Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property EmailTemplateRefundSuccess_ToolTip As String
    Get
      ' Falls back to "Enter EmailTemplateRefundSuccess" when no custom tooltip text comes back.
      Dim ReturnValue As String = UserDefinedToolTip("EmailTemplateRefundSuccess")
      If ReturnValue = "" Then
        ReturnValue = "Enter EmailTemplateRefundSuccess"
      End If
      Return ReturnValue
    End Get
  End Property

#End Region

#Region "EmailTemplateNewOrganisationDebtor"
  ''' <summary>
  ''' Same column-name keying as the other template settings, here for
  ''' EmailTemplateNewOrganisationDebtor.
  ''' </summary>
  <VSEditor("tblConfiguration", "EmailTemplateNewOrganisationDebtor")>
  Public Property EmailTemplateNewOrganisationDebtor As Guid?
    Get
      ' Design mode short-circuits before any model access.
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Order is ItemModel, then the lookup view model by name, then Nothing.
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.EmailTemplateNewOrganisationDebtor IsNot Nothing, ItemModel.EmailTemplateNewOrganisationDebtor, Nothing)
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateNewOrganisationDebtor")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Needs a loaded ItemModel. The old value is taken before the change so PropertyModified
      ' gets the pre-edit Guid.
      Dim oldValue = ItemModel.EmailTemplateNewOrganisationDebtor
      If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateNewOrganisationDebtor, value, "EmailTemplateNewOrganisationDebtor") Then
        RaisePropertyChanged("EmailTemplateNewOrganisationDebtor")
      End If
      PropertyModified(Of Guid?)("EmailTemplateNewOrganisationDebtor", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The user label wins; otherwise GetTextString is asked with "Email Template New Organisation
  ''' Debtor" as default text.
  ''' </summary>
  Public ReadOnly Property EmailTemplateNewOrganisationDebtor_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("EmailTemplateNewOrganisationDebtor", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("EmailTemplateNewOrganisationDebtor", "Email Template New Organisation Debtor")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when a Guid is assigned.
  ''' </summary>
  Public Property EmailTemplateNewOrganisationDebtor_IsChecked As Boolean
    Get
      Return EmailTemplateNewOrganisationDebtor IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (EmailTemplateNewOrganisationDebtor IsNot Nothing)
      ' Unchecking clears the Guid through the setter. Setting True changes nothing, so IsChecked
      ' still reads False on an unset field.
      If Not value Then
        EmailTemplateNewOrganisationDebtor = Nothing
      Else
      End If
      RaisePropertyChanged("EmailTemplateNewOrganisationDebtor_IsChecked")
      ' Visibility depends on the Guid being present in Entry mode, so it is re-raised alongside
      ' IsChecked.
      RaisePropertyChanged("EmailTemplateNewOrganisationDebtor_Visible")
      PropertyModified(Of Boolean)("EmailTemplateNewOrganisationDebtor_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Unless the user hook forces a result, Entry mode hides the field while no Guid is assigned,
  ''' and other modes always show it.
  ''' </summary>
  Public ReadOnly Property EmailTemplateNewOrganisationDebtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EmailTemplateNewOrganisationDebtor")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              If EmailTemplateNewOrganisationDebtor Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Empty or Nothing custom text gives "Enter EmailTemplateNewOrganisationDebtor".
  ''' </summary>
  Public ReadOnly Property EmailTemplateNewOrganisationDebtor_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("EmailTemplateNewOrganisationDebtor")
      If ReturnValue = "" Then
        ReturnValue = "Enter EmailTemplateNewOrganisationDebtor"
      End If
      Return ReturnValue
    End Get
  End Property

#End Region

#Region "EmailTemplateFailedPaymentScheduleCancelled"
  ''' <summary>
  ''' Keyed throughout by the string "EmailTemplateFailedPaymentScheduleCancelled", which must match
  ''' the model member and the lookup name.
  ''' </summary>
  <VSEditor("tblConfiguration", "EmailTemplateFailedPaymentScheduleCancelled")>
  Public Property EmailTemplateFailedPaymentScheduleCancelled As Guid?
    Get
      If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' ItemModel first; with no model the value comes by name from LKConfigurationViewModel; with
      ' neither it is Nothing.
      If ItemModel IsNot Nothing Then
        Return If(ItemModel.EmailTemplateFailedPaymentScheduleCancelled IsNot Nothing, ItemModel.EmailTemplateFailedPaymentScheduleCancelled, Nothing)
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateFailedPaymentScheduleCancelled")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Captures the pre-edit Guid before ChangePropertyValue so the modification record is
      ' correct.
      Dim oldValue = ItemModel.EmailTemplateFailedPaymentScheduleCancelled
      If ChangePropertyValue(Of Guid?)(ItemModel.EmailTemplateFailedPaymentScheduleCancelled, value, "EmailTemplateFailedPaymentScheduleCancelled") Then
        RaisePropertyChanged("EmailTemplateFailedPaymentScheduleCancelled")
      End If
      PropertyModified(Of Guid?)("EmailTemplateFailedPaymentScheduleCancelled", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Uses the user label if UserGetLabelDsc returns True, else the text lookup with a spaced
  ''' default.
  ''' </summary>
  Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("EmailTemplateFailedPaymentScheduleCancelled", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("EmailTemplateFailedPaymentScheduleCancelled", "Email Template Failed Payment Schedule Cancelled")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Checkbox over the nullable Guid: present means checked.
  ''' </summary>
  Public Property EmailTemplateFailedPaymentScheduleCancelled_IsChecked As Boolean
    Get
      Return EmailTemplateFailedPaymentScheduleCancelled IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (EmailTemplateFailedPaymentScheduleCancelled IsNot Nothing)
      ' Only the False case acts, clearing the template through the setter so its change is
      ' recorded too.
      If Not value Then
        EmailTemplateFailedPaymentScheduleCancelled = Nothing
      Else
      End If
      RaisePropertyChanged("EmailTemplateFailedPaymentScheduleCancelled_IsChecked")
      RaisePropertyChanged("EmailTemplateFailedPaymentScheduleCancelled_Visible")
      PropertyModified(Of Boolean)("EmailTemplateFailedPaymentScheduleCancelled_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' With no user override, Entry mode hides the field while the Guid is Nothing, and any other
  ''' mode shows it.
  ''' </summary>
  Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EmailTemplateFailedPaymentScheduleCancelled")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              If EmailTemplateFailedPaymentScheduleCancelled Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Generated fallback text is used when no custom tooltip is returned.
  ''' </summary>
  Public ReadOnly Property EmailTemplateFailedPaymentScheduleCancelled_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("EmailTemplateFailedPaymentScheduleCancelled")
      If ReturnValue = "" Then
        ReturnValue = "Enter EmailTemplateFailedPaymentScheduleCancelled"
      End If
      Return ReturnValue
    End Get
  End Property

#End Region

#Region "AdultAge"
  ''' <summary>
  ''' A nullable Byte, so an age can be left unset; the range is 0 to 255.
  ''' </summary>
  <VSEditor("tblConfiguration", "AdultAge")>
  Public Property AdultAge As Byte?
    Get
      ' In design mode the literal 1 is returned as Byte? 1.
      If isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        ' Both If branches give the model value, so Nothing passes through unchanged.
        Return If(ItemModel.AdultAge IsNot Nothing, ItemModel.AdultAge, Nothing)
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Byte?)("AdultAge")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Byte?)
      ' Requires ItemModel. The old age is read before the change for PropertyModified.
      Dim oldValue = ItemModel.AdultAge
      If ChangePropertyValue(Of Byte?)(ItemModel.AdultAge, value, "AdultAge") Then
        RaisePropertyChanged("AdultAge")
      End If
      PropertyModified(Of Byte?)("AdultAge", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AdultAge_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("AdultAge", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("AdultAge", "Adult Age")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Checked whenever an age is set. Unchecking sets AdultAge to Nothing, while checking leaves it
  ''' unchanged.
  ''' </summary>
  Public Property AdultAge_IsChecked As Boolean
    Get
      Return AdultAge IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = (AdultAge IsNot Nothing)
      If Not value Then
        AdultAge = Nothing
      Else
      End If
      RaisePropertyChanged("AdultAge_IsChecked")
      RaisePropertyChanged("AdultAge_Visible")
      PropertyModified(Of Boolean)("AdultAge_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Both ViewMode branches return True, so only a No from the user hook hides AdultAge. Unlike the
  ''' template fields, a Nothing age stays visible in Entry mode.
  ''' </summary>
  Public ReadOnly Property AdultAge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdultAge")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              Return True
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Falls back to "Enter AdultAge" when no custom tooltip exists.
  ''' </summary>
  Public ReadOnly Property AdultAge_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("AdultAge")
      If ReturnValue = "" Then
        ReturnValue = "Enter AdultAge"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "ChildResponsibilityAge"
  ''' <summary>
  ''' A non-nullable Byte, so there is no unset state to show or clear.
  ''' </summary>
  <VSEditor("tblConfiguration", "ChildResponsibilityAge")>
  Public Property ChildResponsibilityAge As Byte
    Get
      ' Design mode returns 1.
      If isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.ChildResponsibilityAge
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Byte)("ChildResponsibilityAge")
      End If
      ' With neither a model nor a lookup view model, the getter returns 0 rather than Nothing.
      Return 0
    End Get
    Set(value As Byte)
      ' Requires ItemModel. Its old value is captured first for PropertyModified.
      Dim oldValue = ItemModel.ChildResponsibilityAge
      If ChangePropertyValue(Of Byte)(ItemModel.ChildResponsibilityAge, value, "ChildResponsibilityAge") Then
        RaisePropertyChanged("ChildResponsibilityAge")
      End If
      PropertyModified(Of Byte)("ChildResponsibilityAge", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ChildResponsibilityAge_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ChildResponsibilityAge", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("ChildResponsibilityAge", "Child Responsibility Age")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Every default branch returns True, so the field is hidden only when UserCodeCheckVisibility
  ''' returns No.
  ''' </summary>
  Public ReadOnly Property ChildResponsibilityAge_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ChildResponsibilityAge")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              Return True
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property ChildResponsibilityAge_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("ChildResponsibilityAge")
      If ReturnValue = "" Then
        ReturnValue = "Enter ChildResponsibilityAge"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "WriteOffLimit"
  ''' <summary>
  ''' UserGetFormattedValue may supply display text. Otherwise "{0:c}" formats the limit as currency
  ''' in the current culture, so 1234.5 under en-GB becomes "£1,234.50". It reads the WriteOffLimit
  ''' property, so design mode formats 1.
  ''' </summary>
  Public ReadOnly Property WriteOffLimit_Formatted As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetFormattedValue("WriteOffLimit", ReturnValue) Then
        ReturnValue = String.Format("{0:c}", WriteOffLimit)
      End If
      Return ReturnValue
    End Get
  End Property

  <VSEditor("tblConfiguration", "WriteOffLimit")>
  Public Property WriteOffLimit As Decimal
    Get
      ' Design mode returns 1, which widens to 1D.
      If isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.WriteOffLimit
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Decimal)("WriteOffLimit")
      End If
      ' Returning Nothing from a Decimal getter yields 0D, so a missing source reads as a zero
      ' limit.
      Return Nothing
    End Get
    Set(value As Decimal)
      Dim oldValue = ItemModel.WriteOffLimit
      ' The formatted text is derived from this value, so both notifications are raised together
      ' when ChangePropertyValue reports a change.
      If ChangePropertyValue(Of Decimal)(ItemModel.WriteOffLimit, value, "WriteOffLimit") Then
        RaisePropertyChanged("WriteOffLimit")
        RaisePropertyChanged("WriteOffLimit_Formatted")
      End If
      ' Recorded even when no change was reported, with the limit read before the edit.
      PropertyModified(Of Decimal)("WriteOffLimit", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property WriteOffLimit_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("WriteOffLimit", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("WriteOffLimit", "Write Off Limit")
      End If
      Return ReturnValue
    End Get
  End Property

  ''' <summary>
  ''' Without a user override, Entry mode treats a zero limit as unset and hides it: 0D is hidden,
  ''' 0.01D is shown. Other modes always show the field.
  ''' </summary>
  Public ReadOnly Property WriteOffLimit_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("WriteOffLimit")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          Select Case ViewMode
            Case ViewModeEnum.Entry
              If WriteOffLimit = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property WriteOffLimit_ToolTip As String
    Get
      ' Uses the user tooltip, else "Enter WriteOffLimit".
      Dim ReturnValue As String = UserDefinedToolTip("WriteOffLimit")
      If ReturnValue = "" Then
        ReturnValue = "Enter WriteOffLimit"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "CreditsRequireAuthorisation"
  <VSEditor("tblConfiguration", "CreditsRequireAuthorisation")>
  Public Property CreditsRequireAuthorisation As Boolean
    Get
      ' Nothing converts to False for a Boolean, so design mode shows the flag off.
      If isDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then
        Return ItemModel.CreditsRequireAuthorisation
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Boolean)("CreditsRequireAuthorisation")
      End If
      ' Reached only when neither source exists, and returns False.
      Return False
    End Get
    Set(value As Boolean)
      ' Requires ItemModel. The old flag is captured before ChangePropertyValue.
      Dim oldValue = ItemModel.CreditsRequireAuthorisation
      If ChangePropertyValue(Of Boolean)(ItemModel.CreditsRequireAuthorisation, value, "CreditsRequireAuthorisation") Then
        RaisePropertyChanged("CreditsRequireAuthorisation")
      End If
      PropertyModified(Of Boolean)("CreditsRequireAuthorisation", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property CreditsRequireAuthorisation_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("CreditsRequireAuthorisation", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("CreditsRequireAuthorisation", "Credits Require Authorisation")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property CreditsRequireAuthorisation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreditsRequireAuthorisation")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          ' Both modes return True, so only the user hook can hide this flag.
          Select Case ViewMode
            Case ViewModeEnum.Entry
              Return True
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property CreditsRequireAuthorisation_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("CreditsRequireAuthorisation")
      If ReturnValue = "" Then
        ReturnValue = "Enter CreditsRequireAuthorisation"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "AutoGenerateRefunds"
  <VSEditor("tblConfiguration", "AutoGenerateRefunds")>
  Public Property AutoGenerateRefunds As Boolean
    Get
      ' Design mode yields False, because Nothing becomes False for a Boolean.
      If isDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then
        Return ItemModel.AutoGenerateRefunds
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        ' With no model loaded, the flag comes by name from the lookup view model.
        Return LKConfigurationViewModel.GetValue(Of Boolean)("AutoGenerateRefunds")
      End If
      Return False
    End Get
    Set(value As Boolean)
      ' Needs a loaded model. The pre-edit flag is passed to PropertyModified even when nothing
      ' changed.
      Dim oldValue = ItemModel.AutoGenerateRefunds
      If ChangePropertyValue(Of Boolean)(ItemModel.AutoGenerateRefunds, value, "AutoGenerateRefunds") Then
        RaisePropertyChanged("AutoGenerateRefunds")
      End If
      PropertyModified(Of Boolean)("AutoGenerateRefunds", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AutoGenerateRefunds_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("AutoGenerateRefunds", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("AutoGenerateRefunds", "Auto Generate Refunds")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property AutoGenerateRefunds_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AutoGenerateRefunds")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          ' Every default path shows the field; a No from UserCodeCheckVisibility is the only way
          ' to hide it.
          Select Case ViewMode
            Case ViewModeEnum.Entry
              Return True
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property AutoGenerateRefunds_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("AutoGenerateRefunds")
      If ReturnValue = "" Then
        ReturnValue = "Enter AutoGenerateRefunds"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "LogoExists"
  <VSEditor("tblConfiguration", "LogoExists")>
  Public Property LogoExists As Boolean
    Get
      ' Design mode yields False.
      If isDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then
        Return ItemModel.LogoExists
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        Return LKConfigurationViewModel.GetValue(Of Boolean)("LogoExists")
      End If
      Return False
    End Get
    Set(value As Boolean)
      ' Same setter order: capture the old flag, change it, notify on a reported change, then
      ' record the modification.
      Dim oldValue = ItemModel.LogoExists
      If ChangePropertyValue(Of Boolean)(ItemModel.LogoExists, value, "LogoExists") Then
        RaisePropertyChanged("LogoExists")
      End If
      PropertyModified(Of Boolean)("LogoExists", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property LogoExists_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("LogoExists", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("LogoExists", "Logo Exists")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property LogoExists_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LogoExists")
        Case CheckVisibilityEnum.No
          Return False
        Case CheckVisibilityEnum.Yes
          Return True
        Case Else
          ' Shown in all view modes unless the user hook returns No.
          Select Case ViewMode
            Case ViewModeEnum.Entry
              Return True
            Case Else
              Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property LogoExists_ToolTip As String
    Get
      Dim ReturnValue As String = UserDefinedToolTip("LogoExists")
      If ReturnValue = "" Then
        ReturnValue = "Enter LogoExists"
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "UseGenre"
  <VSEditor("tblConfiguration", "UseGenre")>
  Public Property UseGenre As Boolean
    Get
      ' Design mode yields False.
      If isDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then
        Return ItemModel.UseGenre
      ElseIf LKConfigurationViewModel IsNot Nothing Then
        ' The name passed here must match the lookup's key for this setting.
        Return LKConfigurationViewModel.GetValue(Of Boolean)("UseGenre")
      End If
      Return False
    End Get
    Set(value As Boolean)
      ' Old value first, then the conditional notification, then the unconditional
      ' PropertyModified.
      Dim oldValue = ItemModel.UseGenre
      If ChangePropertyValue(Of Boolean)(ItemModel.UseGenre, value, "UseGenre") Then
        RaisePropertyChanged("UseGenre")
      End If
      PropertyModified(Of Boolean)("UseGenre", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Uses the user label if present; otherwise "Use Genre" is the default passed to GetTextString.
  ''' </summary>
  Public ReadOnly Property UseGenre_Label As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("UseGenre", ReturnValue) Then
        ReturnValue = EnsembleViewModel.GetTextString("UseGenre", "Use Genre")
      End If
      Return ReturnValue
    End Get
  End Property
#End Region
#End Region


End Class
