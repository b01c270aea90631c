' Exposes a run of nullable payment dates of one record to the UI as groups of related properties:
' the raw date read from and written to ItemModel, a display string, a label, a tooltip, a
' visibility flag and a checkbox that toggles whether a date is present. Edits flow through each
' date's setter, which writes the ItemModel field, raises change notifications, flags the item,
' the view model and (when attached) the parent collection as modified, then reports the change
' through PropertyModified. The checkbox setters route through those date setters, so both paths
' share the same modification bookkeeping. Each display property asks a user hook first
' (UserCodeCheckVisibility, UserDefinedToolTip, UserGetLabelDsc, UserGetFormattedValue) and falls
' back to a built-in default only when the hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "PaymentDate2"

  ''' <summary>
  ''' Visibility of PaymentDate2 combines the user hook with the current view mode and value.
  ''' Example: hook returns Standard, ViewMode is View and PaymentDate2 has no value, so the result
  ''' is False; the same case outside View mode gives True.
  ''' </summary>
  Public ReadOnly Property PaymentDate2_Visible As Boolean
    Get
      ' The hook's answer takes priority: Hidden and Visible are final, and only Standard falls
      ' through to the value-based rule below.
      Select Case UserCodeCheckVisibility("PaymentDate2")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' In View mode an empty date is hidden rather than shown as a blank field, while in any
          ' other mode the field stays visible so a date can still be entered.
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate2.HasValue Then Return False
            Return True
          End If
          Return True
        ' Any enum value other than the three handled above is treated as hidden.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Tooltip text comes from UserDefinedToolTip when it supplies one, otherwise from a fixed prompt
  ''' built from the field name.
  ''' </summary>
  Public ReadOnly Property PaymentDate2_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate2")
      ' VB string equality treats Nothing as equal to "", so a hook returning Nothing also gets
      ' the fallback prompt.
      If result = "" Then result = "Enter PaymentDate2"
      Return result
    End Get
  End Property
#End Region

#Region "PaymentDate3"

  ''' <summary>
  ''' Display text for PaymentDate3. When UserGetFormattedValue returns True, whatever it left in
  ''' result is returned as is, even an empty string, and the built-in format below is skipped.
  ''' </summary>
  Public ReadOnly Property PaymentDate3_Formatted As String
    Get
      ' Starting from "" means a missing date yields an empty string rather than Nothing when the
      ' hook declines.
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate3", result) Then
        ' The dd-MMM-yy pattern gives a two-digit day, the month abbreviation of the current
        ' thread's UI culture and a two-digit year, joined by hyphens; the time of day is dropped,
        ' and month names follow the UI culture rather than CurrentCulture.
        If PaymentDate3.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate3)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate3")>
  Public Property PaymentDate3 As Nullable(Of DateTime)
    Get
      ' In design mode a fixed date is returned before ItemModel is touched, so a designer surface
      ' shows a value without any loaded item.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        ' Both branches hand back the stored field; a Nothing field becomes an empty Nullable(Of
        ' DateTime).
        If ItemModel.PaymentDate3 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate3
        End If
      Else
        ' No loaded item reads as no date, which makes PaymentDate3_IsChecked False and, in View
        ' mode under Standard visibility, PaymentDate3_Visible False.
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      ' Captured before ChangePropertyValue runs so that PropertyModified at the end receives the
      ' value as it stood before this assignment.
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate3
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate3, value, "PaymentDate3") Then
        ' These notifications fire only when ChangePropertyValue returns True; the _Formatted name
        ' is raised too because that text is computed from this date and bindings would otherwise
        ' keep the stale string.
        RaisePropertyChanged("PaymentDate3")
        RaisePropertyChanged("PaymentDate3_Formatted")
      End If

      ' This and the steps below run whether or not ChangePropertyValue reported a change, so
      ' assigning the current value again still marks the item and the view model modified and
      ' still calls PropertyModified.
      ItemModel.MarkAsModified()

      ' Only an attached view model pushes the modified flag up to its ParentCollection; a
      ' detached one flags only itself and its ItemModel.
      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate3", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Label text comes from UserGetLabelDsc when it returns True; otherwise
  ''' EnsembleViewModel.GetTextString is asked with the key "PaymentDate3" and the default text
  ''' "Payment Date 3".
  ''' </summary>
  Public ReadOnly Property PaymentDate3_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PaymentDate3", result) Then result = EnsembleViewModel.GetTextString("PaymentDate3", "Payment Date 3")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of PaymentDate3: checked means a date is present, so the getter just reports
  ''' HasValue.
  ''' </summary>
  Public Property PaymentDate3_IsChecked As Boolean
    Get
      Return PaymentDate3.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate3.HasValue
      ' Unchecking clears the date. Checking stores today's local date at midnight and replaces
      ' any date already there, even when the box was already checked.
      If Not value Then
        PaymentDate3 = Nothing
      Else
        PaymentDate3 = DateTime.Now.Date
      End If
      ' _Visible is raised here because under Standard visibility in View mode it depends on
      ' HasValue, which may just have changed; the date setter itself raises only the value and
      ' _Formatted names.
      RaisePropertyChanged("PaymentDate3_IsChecked")
      RaisePropertyChanged("PaymentDate3_Visible")
      ' Recorded under the _IsChecked name with the previous HasValue, in addition to the
      ' PropertyModified call the date setter has already made under "PaymentDate3".
      PropertyModified("PaymentDate3_IsChecked", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Same three-way rule as the other visibility properties, applied to PaymentDate3: hook Hidden
  ''' or Visible wins, Standard hides only an empty date in View mode, and anything else hides.
  ''' </summary>
  Public ReadOnly Property PaymentDate3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate3")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If ViewMode = ViewModeEnum.View Then
            ' Clearing the date through PaymentDate3_IsChecked flips this result in View mode,
            ' which is why that setter raises PaymentDate3_Visible.
            If Not PaymentDate3.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Hook tooltip if non-empty, else the fixed prompt "Enter PaymentDate3".
  ''' </summary>
  Public ReadOnly Property PaymentDate3_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate3")
      If result = "" Then result = "Enter PaymentDate3"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate4"

  ''' <summary>
  ''' Display text for PaymentDate4 follows the same order: hook first, then dd-MMM-yy in the UI
  ''' culture, else "" when no date is stored.
  ''' </summary>
  Public ReadOnly Property PaymentDate4_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate4", result) Then
        ' Passing the Nullable itself to String.Format formats the boxed DateTime, since boxing a
        ' Nullable with a value boxes the underlying date.
        If PaymentDate4.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate4)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate4")>
  Public Property PaymentDate4 As Nullable(Of DateTime)
    Get
      ' Design mode short-circuits here too, so in a designer all payment dates show the same
      ' fixed date and the checkbox reads as checked.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate4 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate4
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      ' Read before the change so the prior value reaches PropertyModified; this line dereferences
      ' ItemModel, so the setter expects an item to be loaded.
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate4
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate4, value, "PaymentDate4") Then
        RaisePropertyChanged("PaymentDate4")
        RaisePropertyChanged("PaymentDate4_Formatted")
      End If

      ' The item is flagged as modified after the notification step, so it happens regardless of
      ' whether the value differed.
      ItemModel.MarkAsModified()

      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate4", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate4_Label As String
    Get
      Dim result As String = ""
      ' A True return from UserGetLabelDsc keeps the hook's text even if it is empty; only False
      ' leads to the text lookup with default "Payment Date 4".
      If Not UserGetLabelDsc("PaymentDate4", result) Then result = EnsembleViewModel.GetTextString("PaymentDate4", "Payment Date 4")
      Return result
    End Get
  End Property

  Public Property PaymentDate4_IsChecked As Boolean
    Get
      Return PaymentDate4.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate4.HasValue
      If Not value Then
        PaymentDate4 = Nothing
      Else
        ' DateTime.Now.Date takes the local clock and drops the time, so a date set via the
        ' checkbox carries no time component.
        PaymentDate4 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate4_IsChecked")
      RaisePropertyChanged("PaymentDate4_Visible")
      PropertyModified("PaymentDate4_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate4_Visible As Boolean
    Get
      ' The hook is consulted on every read; nothing is cached, so a changed hook answer shows up
      ' the next time a binding re-reads this property.
      Select Case UserCodeCheckVisibility("PaymentDate4")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate4.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate4_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate4")
      ' Fallback prompt for PaymentDate4 when the hook supplies no text.
      If result = "" Then result = "Enter PaymentDate4"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate5"

  Public ReadOnly Property PaymentDate5_Formatted As String
    Get
      Dim result As String = ""
      ' For PaymentDate5 the hook can supply any string, including one unrelated to the stored
      ' date; the fallback formats the date only when HasValue is True.
      If Not UserGetFormattedValue("PaymentDate5", result) Then
        If PaymentDate5.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate5)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate5")>
  Public Property PaymentDate5 As Nullable(Of DateTime)
    Get
      ' Fixed design-time value, returned before any null check on ItemModel.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate5 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate5
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate5
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate5, value, "PaymentDate5") Then
        RaisePropertyChanged("PaymentDate5")
        RaisePropertyChanged("PaymentDate5_Formatted")
      End If

      ItemModel.MarkAsModified()

      ' Parent collection flag set only while attached; Modified is set unconditionally right
      ' after.
      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate5", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate5_Label As String
    Get
      Dim result As String = ""
      ' Default label for PaymentDate5 is "Payment Date 5" when the hook declines.
      If Not UserGetLabelDsc("PaymentDate5", result) Then result = EnsembleViewModel.GetTextString("PaymentDate5", "Payment Date 5")
      Return result
    End Get
  End Property

  Public Property PaymentDate5_IsChecked As Boolean
    Get
      Return PaymentDate5.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate5.HasValue
      If Not value Then
        ' Assigning Nothing goes through the PaymentDate5 setter, so clearing triggers its
        ' notifications and PropertyModified under "PaymentDate5" before the checkbox-specific
        ' ones here.
        PaymentDate5 = Nothing
      Else
        PaymentDate5 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate5_IsChecked")
      RaisePropertyChanged("PaymentDate5_Visible")
      PropertyModified("PaymentDate5_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate5")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          If ViewMode = ViewModeEnum.View Then
            ' Example: Standard from the hook, View mode and a stored date gives True; the same
            ' without a date gives False.
            If Not PaymentDate5.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate5_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate5")
      ' Fallback prompt for PaymentDate5.
      If result = "" Then result = "Enter PaymentDate5"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate6"

  Public ReadOnly Property PaymentDate6_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate6", result) Then
        ' PaymentDate6 uses the same culture-dependent pattern, so the month abbreviation changes
        ' with the thread's UI culture while day and year stay numeric.
        If PaymentDate6.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate6)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate6")>
  Public Property PaymentDate6 As Nullable(Of DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        ' A stored Nothing and a missing ItemModel both read as no date, so callers cannot tell
        ' them apart through this property.
        If ItemModel.PaymentDate6 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate6
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate6
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate6, value, "PaymentDate6") Then
        RaisePropertyChanged("PaymentDate6")
        RaisePropertyChanged("PaymentDate6_Formatted")
      End If

      ' Item flagged modified on every set, whether or not the value changed.
      ItemModel.MarkAsModified()

      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate6", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate6_Label As String
    Get
      Dim result As String = ""
      ' Falls back to "Payment Date 6" through EnsembleViewModel.GetTextString.
      If Not UserGetLabelDsc("PaymentDate6", result) Then result = EnsembleViewModel.GetTextString("PaymentDate6", "Payment Date 6")
      Return result
    End Get
  End Property

  Public Property PaymentDate6_IsChecked As Boolean
    Get
      Return PaymentDate6.HasValue
    End Get
    Set(ByVal value As Boolean)
      ' Previous checkbox state, taken from HasValue before the date setter changes it.
      Dim oldValue As Boolean = PaymentDate6.HasValue
      If Not value Then
        PaymentDate6 = Nothing
      Else
        ' Checking replaces any existing PaymentDate6 with today's date.
        PaymentDate6 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate6_IsChecked")
      RaisePropertyChanged("PaymentDate6_Visible")
      PropertyModified("PaymentDate6_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate6_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate6")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' Only View mode hides an empty PaymentDate6; edit-type modes keep it visible for entry.
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate6.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate6_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate6")
      ' Fallback prompt for PaymentDate6.
      If result = "" Then result = "Enter PaymentDate6"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate7"

  Public ReadOnly Property PaymentDate7_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate7", result) Then
        ' PaymentDate7 display text; an empty date and a declining hook give "".
        If PaymentDate7.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate7)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate7")>
  Public Property PaymentDate7 As Nullable(Of DateTime)
    Get
      ' Design mode returns the fixed date before any ItemModel access.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate7 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate7
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      ' Old value read first so PropertyModified gets the pre-edit PaymentDate7.
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate7
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate7, value, "PaymentDate7") Then
        RaisePropertyChanged("PaymentDate7")
        RaisePropertyChanged("PaymentDate7_Formatted")
      End If

      ItemModel.MarkAsModified()

      ' Parent collection marked only when attached.
      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate7", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate7_Label As String
    Get
      Dim result As String = ""
      ' Default label "Payment Date 7" unless UserGetLabelDsc supplies one.
      If Not UserGetLabelDsc("PaymentDate7", result) Then result = EnsembleViewModel.GetTextString("PaymentDate7", "Payment Date 7")
      Return result
    End Get
  End Property

  Public Property PaymentDate7_IsChecked As Boolean
    Get
      Return PaymentDate7.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate7.HasValue
      If Not value Then
        ' Clearing goes through the PaymentDate7 setter and its modification bookkeeping.
        PaymentDate7 = Nothing
      Else
        PaymentDate7 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate7_IsChecked")
      RaisePropertyChanged("PaymentDate7_Visible")
      PropertyModified("PaymentDate7_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate7_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate7")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' Standard visibility hides only an empty PaymentDate7 in View mode.
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate7.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate7_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate7")
      ' Fallback prompt for PaymentDate7.
      If result = "" Then result = "Enter PaymentDate7"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate8"

  Public ReadOnly Property PaymentDate8_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate8", result) Then
        ' PaymentDate8 uses the same dd-MMM-yy display in the UI culture.
        If PaymentDate8.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate8)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate8")>
  Public Property PaymentDate8 As Nullable(Of DateTime)
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        ' Stored Nothing maps to an empty Nullable.
        If ItemModel.PaymentDate8 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate8
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate8
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate8, value, "PaymentDate8") Then
        RaisePropertyChanged("PaymentDate8")
        RaisePropertyChanged("PaymentDate8_Formatted")
      End If

      ' Marked modified on every assignment, changed or not.
      ItemModel.MarkAsModified()

      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate8", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate8_Label As String
    Get
      Dim result As String = ""
      ' Default label "Payment Date 8".
      If Not UserGetLabelDsc("PaymentDate8", result) Then result = EnsembleViewModel.GetTextString("PaymentDate8", "Payment Date 8")
      Return result
    End Get
  End Property

  Public Property PaymentDate8_IsChecked As Boolean
    Get
      Return PaymentDate8.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate8.HasValue
      If Not value Then
        PaymentDate8 = Nothing
      Else
        ' Checking stores today's date, replacing any existing PaymentDate8.
        PaymentDate8 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate8_IsChecked")
      RaisePropertyChanged("PaymentDate8_Visible")
      PropertyModified("PaymentDate8_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate8_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate8")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' An empty PaymentDate8 is hidden only in View mode under Standard visibility.
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate8.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate8_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate8")
      ' Fallback prompt for PaymentDate8.
      If result = "" Then result = "Enter PaymentDate8"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate9"

  Public ReadOnly Property PaymentDate9_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate9", result) Then
        ' PaymentDate9 display text, with the hook taking priority over the built-in pattern.
        If PaymentDate9.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate9)
      End If
      Return result
    End Get
  End Property

  'TortenixViewModel.PropertyDescriptor
  <VSEditor("tblStudyPayment", "PaymentDate9")>
  Public Property PaymentDate9 As Nullable(Of DateTime)
    Get
      ' Design-time value returned before ItemModel is read.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      'TortenixViewModel.ItemModelNullable.Minimal
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate9 Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.PaymentDate9
        End If
      Else
        Return Nothing
      End If
    End Get

    Set(ByVal value As Nullable(Of DateTime))
      ' Pre-edit PaymentDate9 captured for PropertyModified.
      Dim oldValue As Nullable(Of DateTime) = ItemModel.PaymentDate9
      'TortenixViewModel.ItemModelNullable.PropertyChanged
      If ChangePropertyValue(ItemModel.PaymentDate9, value, "PaymentDate9") Then
        RaisePropertyChanged("PaymentDate9")
        RaisePropertyChanged("PaymentDate9_Formatted")
      End If

      ItemModel.MarkAsModified()

      ' Parent collection flagged only while attached.
      If Attached Then
        'TortenixViewModel.SetMDIFormModified
        ParentCollection.Modified = True
      End If
      'TortenixViewModel.SetModified
      Modified = True
      'TortenixViewModel.CmeModelPropertyModified
      PropertyModified("PaymentDate9", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate9_Label As String
    Get
      Dim result As String = ""
      ' Default label "Payment Date 9".
      If Not UserGetLabelDsc("PaymentDate9", result) Then result = EnsembleViewModel.GetTextString("PaymentDate9", "Payment Date 9")
      Return result
    End Get
  End Property

  Public Property PaymentDate9_IsChecked As Boolean
    Get
      Return PaymentDate9.HasValue
    End Get
    Set(ByVal value As Boolean)
      Dim oldValue As Boolean = PaymentDate9.HasValue
      If Not value Then
        PaymentDate9 = Nothing
      Else
        ' Checking sets today's date with no time component.
        PaymentDate9 = DateTime.Now.Date
      End If
      RaisePropertyChanged("PaymentDate9_IsChecked")
      RaisePropertyChanged("PaymentDate9_Visible")
      PropertyModified("PaymentDate9_IsChecked", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate9_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentDate9")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Standard
          ' Standard visibility hides only an empty PaymentDate9 in View mode.
          If ViewMode = ViewModeEnum.View Then
            If Not PaymentDate9.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate9_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("PaymentDate9")
      ' Fallback prompt for PaymentDate9.
      If result = "" Then result = "Enter PaymentDate9"
      Return result
    End Get
  End Property
#End Region


#Region "PaymentDate10"

  ''' <summary>
  ''' Display text for PaymentDate10: hook first, then dd-MMM-yy in the UI culture, else "" when no
  ''' date is stored.
  ''' </summary>
  Public ReadOnly Property PaymentDate10_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("PaymentDate10", result) Then
        ' Formatting happens only when PaymentDate10 has a value, so an empty date leaves the
        ' initial "".
        If PaymentDate10.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate10)
      End If
      Return result
    End Get
  End Property
#End Region


#End Region

End Class
