' Exposes a run of nullable payment dates from the wrapped item model to a bound view. Each date
' from PaymentDate5 to PaymentDate11 has six properties: the value, a display string, a label, a
' checkbox flag, a visibility flag and a tooltip. Reads go through ItemModel. The value setter
' writes back through ChangePropertyValue, marks the model, this view model and, when attached,
' the parent collection as modified, and reports the change through PropertyModified. The checkbox
' setter works by assigning the value property, so ticking or clearing a box passes through the
' same change tracking. Labels, tooltips, formatting and visibility each ask a user hook first and
' use built-in defaults only when the hook gives nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports System.ComponentModel

Partial Public Class ApplicationViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' A user-defined tooltip wins. An empty result falls back to the generic prompt. VB's = treats
  ''' Nothing and "" as equal, so a hook that returns Nothing also gets the default text.
  ''' </summary>
  Public ReadOnly Property PaymentDate4_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate4")
      If strToolTip = "" Then strToolTip = "Enter PaymentDate4"
      Return strToolTip
    End Get
  End Property

  ''' <summary>
  ''' UserGetFormattedValue gets first say. When it returns True, its text is used as it is, even
  ''' for an empty date. Otherwise an empty date gives "" and a stored date is formatted as
  ''' dd-MMM-yy in the current UI culture. Under an English UI culture the design-mode sample date
  ''' shows as 01-Jan-00, and the month abbreviation follows the culture.
  ''' </summary>
  Public ReadOnly Property PaymentDate5_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate5", strFormattedValue) Then
        If Me.PaymentDate5.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate5)
      End If
      Return strFormattedValue
    End Get
  End Property

  ''' <summary>
  ''' The VSEditor attribute ties this value to the tblApplication / PaymentDate5 pair. The getter
  ''' reads the item model and the setter writes through change tracking.
  ''' </summary>
  <VSEditor("tblApplication", "PaymentDate5")>
  Public Property PaymentDate5() As Date?
    Get
      ' Design mode returns a fixed sample date before ItemModel is touched, so a designer shows a
      ' filled field with no model loaded.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      ' With no item model, or no stored date, the getter returns Nothing instead of throwing.
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate5) Is Nothing) AndAlso (Me.ItemModel.PaymentDate5.HasValue) Then
          Return Me.ItemModel.PaymentDate5
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      ' The old value is captured before ChangePropertyValue runs, so PropertyModified at the end
      ' gets the prior date rather than the new one. Unlike the getter, the setter needs ItemModel
      ' to be set, because it reads and writes it directly.
      objOldValue = Me.ItemModel.PaymentDate5

      ' ChangePropertyValue's Boolean result decides whether change notifications are raised for
      ' this value.
      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate5, value, "PaymentDate5")
      If bolPropertyHasChanged = True Then
        Me.RaisePropertyChanged("PaymentDate5")

        ' _Formatted is derived from PaymentDate5, so it is announced with it. Without this, a
        ' binding to the display text would keep showing the old string.
        Me.RaisePropertyChanged("PaymentDate5_Formatted")
      End If

      ' These modified flags and PropertyModified run on every assignment, so assigning the same
      ' date again still marks the item, this view model and, when attached, the parent collection
      ' as modified.
      Me.ItemModel.MarkAsModified()

      ' ParentCollection is used only when Attached is True, so a detached view model can be
      ' edited without a parent collection.
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate5", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate5_Label() As String
    Get
      Dim strLabel As String = ""

      ' UserGetLabelDsc can supply the label. Otherwise GetTextString looks the text up under the
      ' key PaymentDate5, with "Payment Date 5" as the fallback.
      If Not UserGetLabelDsc("PaymentDate5", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("PaymentDate5", "Payment Date 5")
      End If

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Checked means a date is stored, so the getter simply mirrors HasValue.
  ''' </summary>
  Public Property PaymentDate5_IsChecked As Boolean
    Get
      Return PaymentDate5.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate5
      ' valueChanged holds whether a date existed before the assignment, which is the checkbox's
      ' previous state. It is passed later to PropertyModified as the old value.
      valueChanged = updateValue.HasValue

      ' Unchecking clears the date. Checking always writes today's date with the time part
      ' removed, replacing any date already stored. Both paths go through the PaymentDate5 setter,
      ' so its change tracking applies.
      If value = False Then
        updateValue = Nothing
        PaymentDate5 = updateValue
      Else
        PaymentDate5 = New Date?(DateTime.Now.Date)
      End If

      ' The checked state and visibility both depend on HasValue, so both are raised on every set,
      ' whether or not the date actually changed.
      Me.RaisePropertyChanged("PaymentDate5_IsChecked")
      Me.RaisePropertyChanged("PaymentDate5_Visible")
      Me.PropertyModified(Of Boolean)("PaymentDate5_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate5_Visible As Boolean
    Get
      ' UserCodeCheckVisibility can force the field visible or hidden. UseDefault defers to the
      ' view mode, and any enum value not listed here hides the field.
      Select Case Me.UserCodeCheckVisibility("PaymentDate5")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Example: in Edit mode with no date stored this returns False. Ticking
          ' PaymentDate5_IsChecked writes today's date, the checkbox setter raises
          ' PaymentDate5_Visible, and this now returns True. In every other view mode the field
          ' shows even when empty.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate5.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate5_ToolTip() As String
    Get
      ' Same fallback rule as the PaymentDate4 tooltip, keyed on PaymentDate5.
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate5")
      If strToolTip = "" Then strToolTip = "Enter PaymentDate5"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate6_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      ' An override from UserGetFormattedValue is returned even when PaymentDate6 is empty, which
      ' lets the hook give text for a missing date.
      If Not UserGetFormattedValue("PaymentDate6", strFormattedValue) Then
        If Me.PaymentDate6.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate6)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate6")>
  Public Property PaymentDate6() As Date?
    Get
      ' The design-mode check comes first, so the sample date is returned even when an item model
      ' is loaded.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate6) Is Nothing) AndAlso (Me.ItemModel.PaymentDate6.HasValue) Then
          Return Me.ItemModel.PaymentDate6
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      ' Captured before ChangePropertyValue may overwrite ItemModel.PaymentDate6.
      objOldValue = Me.ItemModel.PaymentDate6

      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate6, value, "PaymentDate6")
      If bolPropertyHasChanged = True Then
        ' The names passed as strings must match the property declarations exactly. A misspelled
        ' name raises a notification that no binding listens for.
        Me.RaisePropertyChanged("PaymentDate6")

        Me.RaisePropertyChanged("PaymentDate6_Formatted")
      End If

      Me.ItemModel.MarkAsModified()

      ' Attached guards the only use of ParentCollection in this setter.
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate6", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate6_Label() As String
    Get
      Dim strLabel As String = ""

      ' The label key and the fallback text are kept apart, so a missing translation shows
      ' "Payment Date 6" rather than the raw key.
      If Not UserGetLabelDsc("PaymentDate6", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("PaymentDate6", "Payment Date 6")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate6_IsChecked As Boolean
    Get
      Return PaymentDate6.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate6
      valueChanged = updateValue.HasValue

      ' Setting True while a date already exists still replaces it with today's date. The value
      ' setter reports that as a change only if the stored date was different.
      If value = False Then
        updateValue = Nothing
        PaymentDate6 = updateValue
      Else
        PaymentDate6 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate6_IsChecked")
      Me.RaisePropertyChanged("PaymentDate6_Visible")
      ' The old value passed here is the prior HasValue. For example, ticking a previously empty
      ' PaymentDate6 passes False.
      Me.PropertyModified(Of Boolean)("PaymentDate6_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate6_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PaymentDate6")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' In Edit mode an empty PaymentDate6 is hidden, and it appears once the checkbox setter
          ' stores a date and raises PaymentDate6_Visible.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate6.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate6_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate6")
      ' An empty or Nothing user tooltip gives the generic "Enter PaymentDate6" prompt.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate6"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate7_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate7", strFormattedValue) Then
        ' "dd" pads the day to two digits and "yy" keeps only the last two digits of the year. The
        ' culture comes from the current thread's UI culture, not from its formatting culture.
        If Me.PaymentDate7.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate7)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate7")>
  Public Property PaymentDate7() As Date?
    Get
      ' The sample date is parsed with CDate, so this branch depends on that string being
      ' parseable in the running culture.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate7) Is Nothing) AndAlso (Me.ItemModel.PaymentDate7.HasValue) Then
          Return Me.ItemModel.PaymentDate7
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      ' Reading ItemModel here requires ItemModel to be non-Nothing on every assignment, including
      ' the one made by PaymentDate7_IsChecked.
      objOldValue = Me.ItemModel.PaymentDate7

      ' When no change is reported, PaymentDate7 and PaymentDate7_Formatted are not raised, but
      ' the modified flags below are still set.
      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate7, value, "PaymentDate7")
      If bolPropertyHasChanged = True Then
        Me.RaisePropertyChanged("PaymentDate7")

        Me.RaisePropertyChanged("PaymentDate7_Formatted")
      End If

      Me.ItemModel.MarkAsModified()

      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate7", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate7_Label() As String
    Get
      Dim strLabel As String = ""

      If Not UserGetLabelDsc("PaymentDate7", strLabel) Then
        ' EnsembleViewModel.GetTextString is called only when the user hook returns False.
        strLabel = EnsembleViewModel.GetTextString("PaymentDate7", "Payment Date 7")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate7_IsChecked As Boolean
    Get
      Return PaymentDate7.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate7
      valueChanged = updateValue.HasValue

      ' Clearing routes Nothing through the PaymentDate7 setter, so PaymentDate7_Formatted drops
      ' to "" unless a formatting hook overrides it.
      If value = False Then
        updateValue = Nothing
        PaymentDate7 = updateValue
      Else
        PaymentDate7 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate7_IsChecked")
      Me.RaisePropertyChanged("PaymentDate7_Visible")
      Me.PropertyModified(Of Boolean)("PaymentDate7_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate7_Visible As Boolean
    Get
      ' Case Else catches any value outside the three handled ones and hides the field.
      Select Case Me.UserCodeCheckVisibility("PaymentDate7")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate7.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate7_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate7")
      ' A user-defined PaymentDate7 tooltip replaces the generic prompt entirely.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate7"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate8_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate8", strFormattedValue) Then
        ' The format step runs only when PaymentDate8 has a value, so String.Format never sees a
        ' Nothing date.
        If Me.PaymentDate8.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate8)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate8")>
  Public Property PaymentDate8() As Date?
    Get
      ' Fixed sample date for design mode. Outside design mode the value comes only from
      ' ItemModel.PaymentDate8.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate8) Is Nothing) AndAlso (Me.ItemModel.PaymentDate8.HasValue) Then
          Return Me.ItemModel.PaymentDate8
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      objOldValue = Me.ItemModel.PaymentDate8

      ' ChangePropertyValue receives the model's PaymentDate8 directly, the new value, and the
      ' name used for its own bookkeeping.
      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate8, value, "PaymentDate8")
      If bolPropertyHasChanged = True Then
        Me.RaisePropertyChanged("PaymentDate8")

        Me.RaisePropertyChanged("PaymentDate8_Formatted")
      End If

      Me.ItemModel.MarkAsModified()

      If Me.Attached = True Then Me.ParentCollection.Modified = True
      ' Modified is set on this view model even when ChangePropertyValue reported no change.
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate8", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate8_Label() As String
    Get
      Dim strLabel As String = ""

      ' UserGetLabelDsc fills strLabel when it returns True. Otherwise the localized PaymentDate8
      ' text is used.
      If Not UserGetLabelDsc("PaymentDate8", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("PaymentDate8", "Payment Date 8")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate8_IsChecked As Boolean
    Get
      Return PaymentDate8.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate8
      valueChanged = updateValue.HasValue

      If value = False Then
        updateValue = Nothing
        PaymentDate8 = updateValue
      Else
        ' DateTime.Now.Date gives local midnight of the current day, so ticking the box stores no
        ' time of day.
        PaymentDate8 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate8_IsChecked")
      Me.RaisePropertyChanged("PaymentDate8_Visible")
      Me.PropertyModified(Of Boolean)("PaymentDate8_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate8_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PaymentDate8")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' UseDefault in Edit mode ties visibility to whether PaymentDate8 has a value. Read-only
          ' view modes always show it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate8.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate8_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate8")
      ' The default tooltip is built from the property name, not from the localized label.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate8"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate9_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate9", strFormattedValue) Then
        ' UserGetFormattedValue is asked first. The dd-MMM-yy fallback is used only when it
        ' returns False.
        If Me.PaymentDate9.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate9)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate9")>
  Public Property PaymentDate9() As Date?
    Get
      ' Design mode wins over any loaded item model here as well.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        ' A stored PaymentDate9 is returned as is. A missing model and a missing date both give
        ' Nothing.
        If (Not (Me.ItemModel.PaymentDate9) Is Nothing) AndAlso (Me.ItemModel.PaymentDate9.HasValue) Then
          Return Me.ItemModel.PaymentDate9
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      ' The prior PaymentDate9 taken here is what PropertyModified reports as the old value.
      objOldValue = Me.ItemModel.PaymentDate9

      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate9, value, "PaymentDate9")
      If bolPropertyHasChanged = True Then
        ' Only a real change raises PaymentDate9 and PaymentDate9_Formatted. The checkbox setter
        ' raises PaymentDate9_IsChecked and PaymentDate9_Visible itself.
        Me.RaisePropertyChanged("PaymentDate9")

        Me.RaisePropertyChanged("PaymentDate9_Formatted")
      End If

      Me.ItemModel.MarkAsModified()

      ' Marks the owning collection dirty only when this view model is attached to it.
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate9", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate9_Label() As String
    Get
      Dim strLabel As String = ""

      If Not UserGetLabelDsc("PaymentDate9", strLabel) Then
        ' The fallback text "Payment Date 9" is used when no localized entry exists for the key.
        strLabel = EnsembleViewModel.GetTextString("PaymentDate9", "Payment Date 9")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate9_IsChecked As Boolean
    Get
      Return PaymentDate9.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate9
      valueChanged = updateValue.HasValue

      ' Unchecking stores Nothing. Checking stores today's date, even over an existing date.
      If value = False Then
        updateValue = Nothing
        PaymentDate9 = updateValue
      Else
        PaymentDate9 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate9_IsChecked")
      Me.RaisePropertyChanged("PaymentDate9_Visible")
      ' PropertyModified receives the field name with the _IsChecked suffix, so the checkbox
      ' change is recorded apart from the date change recorded by the value setter.
      Me.PropertyModified(Of Boolean)("PaymentDate9_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate9_Visible As Boolean
    Get
      ' Same visibility rule as PaymentDate5: the user hook first, then UseDefault by view mode,
      ' and hidden for any other result.
      Select Case Me.UserCodeCheckVisibility("PaymentDate9")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate9.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate9_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate9")
      ' VB's = treats Nothing like "", so both give the generic prompt.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate9"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate10_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate10", strFormattedValue) Then
        ' A stored PaymentDate10 is formatted as day, abbreviated month and two-digit year in the
        ' UI culture. An empty date stays "".
        If Me.PaymentDate10.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate10)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate10")>
  Public Property PaymentDate10() As Date?
    Get
      ' Design-mode sample date, returned before any item model check.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate10) Is Nothing) AndAlso (Me.ItemModel.PaymentDate10.HasValue) Then
          Return Me.ItemModel.PaymentDate10
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      ' The old value is read before ChangePropertyValue, so the later PropertyModified call can
      ' compare before and after.
      objOldValue = Me.ItemModel.PaymentDate10

      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate10, value, "PaymentDate10")
      If bolPropertyHasChanged = True Then
        Me.RaisePropertyChanged("PaymentDate10")

        ' Raised with PaymentDate10 because the formatted text is computed from it on each read.
        Me.RaisePropertyChanged("PaymentDate10_Formatted")
      End If

      Me.ItemModel.MarkAsModified()

      ' Attached guards ParentCollection. Modified on this view model is set in either case.
      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate10", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate10_Label() As String
    Get
      Dim strLabel As String = ""

      ' The label comes from UserGetLabelDsc or, failing that, from the localized lookup keyed
      ' PaymentDate10.
      If Not UserGetLabelDsc("PaymentDate10", strLabel) Then
        strLabel = EnsembleViewModel.GetTextString("PaymentDate10", "Payment Date 10")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate10_IsChecked As Boolean
    Get
      Return PaymentDate10.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate10
      valueChanged = updateValue.HasValue

      If value = False Then
        updateValue = Nothing
        PaymentDate10 = updateValue
      Else
        ' Checking writes today's date through the PaymentDate10 setter, so the model is marked
        ' modified even if today's date was already stored.
        PaymentDate10 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate10_IsChecked")
      Me.RaisePropertyChanged("PaymentDate10_Visible")
      Me.PropertyModified(Of Boolean)("PaymentDate10_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate10_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("PaymentDate10")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Edit mode hides an empty PaymentDate10 under UseDefault. Other view modes show it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate10.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate10_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate10")
      ' A non-empty user tooltip is returned unchanged.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate10"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate11_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      If Not UserGetFormattedValue("PaymentDate11", strFormattedValue) Then
        ' When no formatting override exists and PaymentDate11 is empty, the result is "".
        If Me.PaymentDate11.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate11)
      End If
      Return strFormattedValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate11")>
  Public Property PaymentDate11() As Date?
    Get
      ' A design-time preview shows the sample date instead of reading ItemModel.
      If Bootstrapper.isDesignMode = True Then Return New Date?(CDate("01-Jan-2000"))
      If (Not (Me.ItemModel) Is Nothing) Then
        If (Not (Me.ItemModel.PaymentDate11) Is Nothing) AndAlso (Me.ItemModel.PaymentDate11.HasValue) Then
          Return Me.ItemModel.PaymentDate11
        Else
          Return Nothing
        End If

      Else
        Return Nothing
      End If
    End Get

    Set(value As Date?)
      Dim bolPropertyHasChanged As Boolean
      Dim objOldValue As Date?
      objOldValue = Me.ItemModel.PaymentDate11

      ' ChangePropertyValue's result controls only the two notifications. The modified flags and
      ' PropertyModified follow regardless.
      bolPropertyHasChanged = Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PaymentDate11, value, "PaymentDate11")
      If bolPropertyHasChanged = True Then
        Me.RaisePropertyChanged("PaymentDate11")

        Me.RaisePropertyChanged("PaymentDate11_Formatted")
      End If

      ' MarkAsModified is called on the model after every assignment, changed or not.
      Me.ItemModel.MarkAsModified()

      If Me.Attached = True Then Me.ParentCollection.Modified = True
      Me.Modified = True
      Me.PropertyModified(Of Date?)("PaymentDate11", objOldValue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate11_Label() As String
    Get
      Dim strLabel As String = ""

      If Not UserGetLabelDsc("PaymentDate11", strLabel) Then
        ' "Payment Date 11" is the fallback when GetTextString has no entry for PaymentDate11.
        strLabel = EnsembleViewModel.GetTextString("PaymentDate11", "Payment Date 11")
      End If

      Return strLabel
    End Get
  End Property

  Public Property PaymentDate11_IsChecked As Boolean
    Get
      Return PaymentDate11.HasValue
    End Get
    Set(value As Boolean)
      Dim valueChanged As Boolean
      Dim updateValue As Date? = PaymentDate11
      ' Captures whether PaymentDate11 had a value before the checkbox assignment. That is the old
      ' checkbox state passed to PropertyModified.
      valueChanged = updateValue.HasValue

      If value = False Then
        updateValue = Nothing
        PaymentDate11 = updateValue
      Else
        PaymentDate11 = New Date?(DateTime.Now.Date)
      End If

      Me.RaisePropertyChanged("PaymentDate11_IsChecked")
      ' Visibility in Edit mode depends on HasValue, so it is re-announced after the date is set
      ' or cleared.
      Me.RaisePropertyChanged("PaymentDate11_Visible")
      Me.PropertyModified(Of Boolean)("PaymentDate11_IsChecked", valueChanged, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate11_Visible As Boolean
    Get
      ' Forced visibility from UserCodeCheckVisibility overrides the view-mode rule, and unhandled
      ' values hide the field.
      Select Case Me.UserCodeCheckVisibility("PaymentDate11")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
            Return PaymentDate11.HasValue
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PaymentDate11_ToolTip() As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("PaymentDate11")
      ' A user tooltip of Nothing or "" gives the generic PaymentDate11 prompt.
      If strToolTip = "" Then strToolTip = "Enter PaymentDate11"
      Return strToolTip
    End Get
  End Property

  Public ReadOnly Property PaymentDate12_Formatted() As String
    Get
      Dim strFormattedValue As String = ""
      ' Display text for PaymentDate12, following the same override-then-dd-MMM-yy rule. An empty
      ' date without an override gives "".
      If Not UserGetFormattedValue("PaymentDate12", strFormattedValue) Then
        If Me.PaymentDate12.HasValue Then strFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate12)
      End If
      Return strFormattedValue
    End Get
  End Property

End Class
