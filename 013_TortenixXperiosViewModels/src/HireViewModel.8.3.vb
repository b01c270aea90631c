' Decides, for each field of a hire record, whether it is shown and what tooltip it carries, and
' ties a checkbox for each of the five term invoice-line IDs to whether that ID holds a value.
' Every visibility getter asks UserCodeCheckVisibility first, so an explicit Hidden or Visible
' answer overrides the built-in rule, and only a Default answer falls through to it. The built-in
' rule hides an empty value in list mode and shows the field in any other view mode. Clearing a
' term checkbox nulls its ID, raises change notices for the checkbox and its visibility so bound
' controls re-read both, and then reports the change through PropertyModified.
Partial Public Class HireViewModel


  ''' <summary>
  ''' Resolves in three tiers: the user-code override first, then the view mode, then the amount
  ''' itself.
  ''' </summary>
  Public Overrides ReadOnly Property SubsidyAmt_Visible As Boolean
    Get
      ' Any enum value other than Hidden, Visible or Default falls to Case Else and hides the
      ' field.
      Select Case UserCodeCheckVisibility("SubsidyAmt")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          ' In list mode a zero amount counts as empty, so SubsidyAmt = 0 returns False and 150
          ' returns True; outside list mode the field shows even at zero.
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If SubsidyAmt = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
    Get
      ' The tooltip comes only from UserDefinedToolTip for the SubsidyAmt key, with no built-in
      ' text of its own.
      Dim S = MyBase.UserDefinedToolTip("SubsidyAmt")
      If S = "" Then S = ""
      Return S
    End Get
  End Property



  Public Overrides ReadOnly Property Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Tags")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            ' Same rule as the subsidy amount, except that an empty Tags string is the empty case
            ' that hides the field in list mode.
            If Tags = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' Checkbox view of the first term invoice line; the getter reports checked exactly when
  ''' Term1InvoiceLineID has a value.
  ''' </summary>
  Public Overrides Property Term1InvoiceLineID_IsChecked As Boolean
    Get
      Return Term1InvoiceLineID.HasValue
    End Get
    Set
      ' The previous state is read before the ID is cleared, so PropertyModified receives the
      ' state from before this change.
      Dim PrevValue = Term1InvoiceLineID.HasValue
      ' Setting True assigns nothing, so checking the box alone leaves the ID empty, and the
      ' getter keeps returning False until an ID is set elsewhere.
      If Value = False Then Term1InvoiceLineID = Nothing
      RaisePropertyChanged("Term1InvoiceLineID_IsChecked")
      ' Visibility is announced as well because in list mode it depends on whether the ID is
      ' Nothing, which the clearing above may just have changed.
      RaisePropertyChanged("Term1InvoiceLineID_Visible")
      ' Whatever Value was, the third argument passed is True.
      PropertyModified("Term1InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  Public Overrides ReadOnly Property Term1InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            ' A null ID counts as empty, so in list mode a term with no invoice line is hidden,
            ' while any other view mode still shows it.
            If Term1InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' Same pattern as the first term, for Term2InvoiceLineID; the setter can clear the ID but never
  ''' fills it.
  ''' </summary>
  Public Overrides Property Term2InvoiceLineID_IsChecked As Boolean
    Get
      Return Term2InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term2InvoiceLineID.HasValue
      If Value = False Then Term2InvoiceLineID = Nothing
      RaisePropertyChanged("Term2InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term2InvoiceLineID_Visible")
      PropertyModified("Term2InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Same three-tier rule, with a null Term2InvoiceLineID hidden in list mode.
  ''' </summary>
  Public Overrides ReadOnly Property Term2InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term2InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' Third-term checkbox; unchecking nulls Term3InvoiceLineID and then notifies in the same order
  ''' as the other terms.
  ''' </summary>
  Public Overrides Property Term3InvoiceLineID_IsChecked As Boolean
    Get
      Return Term3InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term3InvoiceLineID.HasValue
      If Value = False Then Term3InvoiceLineID = Nothing
      RaisePropertyChanged("Term3InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term3InvoiceLineID_Visible")
      PropertyModified("Term3InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  ''' <summary>
  ''' A user-code Hidden hides the third term even when it holds an ID, and Visible shows it even
  ''' when null.
  ''' </summary>
  Public Overrides ReadOnly Property Term3InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term3InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' Fourth-term checkbox, built the same way: previous state first, then clear, then notify, then
  ''' report.
  ''' </summary>
  Public Overrides Property Term4InvoiceLineID_IsChecked As Boolean
    Get
      Return Term4InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term4InvoiceLineID.HasValue
      If Value = False Then Term4InvoiceLineID = Nothing
      RaisePropertyChanged("Term4InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term4InvoiceLineID_Visible")
      PropertyModified("Term4InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  ''' <summary>
  ''' In list mode the fourth term shows only once Term4InvoiceLineID has a value.
  ''' </summary>
  Public Overrides ReadOnly Property Term4InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term4InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' Fifth-term checkbox; its checked state stays derived from Term5InvoiceLineID, with no separate
  ''' stored flag.
  ''' </summary>
  Public Overrides Property Term5InvoiceLineID_IsChecked As Boolean
    Get
      Return Term5InvoiceLineID.HasValue
    End Get
    Set
      Dim PrevValue = Term5InvoiceLineID.HasValue
      If Value = False Then Term5InvoiceLineID = Nothing
      RaisePropertyChanged("Term5InvoiceLineID_IsChecked")
      RaisePropertyChanged("Term5InvoiceLineID_Visible")
      PropertyModified("Term5InvoiceLineID_IsChecked", PrevValue, True)
    End Set
  End Property

  ''' <summary>
  ''' In list mode a null Term5InvoiceLineID hides the field; any other view mode shows it unless
  ''' user code says otherwise.
  ''' </summary>
  Public Overrides ReadOnly Property Term5InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ListMode Then
            If Term5InvoiceLineID Is Nothing Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




End Class
