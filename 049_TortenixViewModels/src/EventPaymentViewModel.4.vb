' Exposes nullable payment dates 9 to 12 and decimal payments 2 to 6 of the bound ItemModel for
' data binding, plus the formatted text of Payment7. Each field gets a value property and derived
' formatted text, label, visibility and tooltip properties, and each date also gets a check box
' property. Value getters read ItemModel unless design mode supplies a fixed sample. Setters go
' through ChangePropertyValue, raise change notifications for the value and its formatted text,
' set the item, parent collection and view model dirty flags, and report the old value to
' PropertyModified. Every derived property asks a per-field hook first, passing the field name as
' a string, and uses a built-in default only when the hook declines; in list view an empty date or
' a zero payment is hidden unless the visibility hook decides otherwise.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class EventPaymentViewModel
  Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' The attribute carries the table name and this field's column name as plain strings; the
    ''' property reads and writes the member of ItemModel with the same name.
    ''' </summary>
    <VSEditor("tblEventPayment", "PaymentDate9")>
  Public Property PaymentDate9 As Date?

    Get
      ' Design mode is checked before ItemModel, so a design surface gets a fixed sample date even
      ' when no item is bound; CDate parses that text with the current culture's rules.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
  ' With no item bound the getter returns Nothing, an empty Date?, so the HasValue checks in the
  ' check box and visibility properties read it as unset.
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.PaymentDate9
      End If

    End Get

    Set(value As Date?)

  ' The setter reads ItemModel before anything else, so an item must be bound before it runs;
  ' capturing the value first keeps the pre-change date for PropertyModified.
  Dim oldValue As Date? = ItemModel.PaymentDate9

  ' Notifications go out only when ChangePropertyValue returns True; PaymentDate9_Formatted is
  ' announced too because it is computed from this value, and bindings would otherwise keep
  ' showing the old text.
  If ChangePropertyValue(Of Date?)(ItemModel.PaymentDate9, value, "PaymentDate9") Then
    RaisePropertyChanged("PaymentDate9")
    RaisePropertyChanged("PaymentDate9_Formatted")
  End If

        ' The dirty flags below sit outside the If, so they are set even when ChangePropertyValue
        ' returned False; assigning the date the item already holds still marks the item and this
        ' view model as modified.
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    ' PropertyModified receives the field name and the value from before the change.
    PropertyModified("PaymentDate9", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property PaymentDate9_Label As String

    Get
      Dim returnValue As String = ""

      ' The label hook gets the first say; only when it returns False is the text lookup used,
      ' keyed by the field name with "Payment Date 9" as its built-in default. When the hook
      ' returns True, returnValue is returned exactly as it stands after the call.
      If Me.UserGetLabelDsc("PaymentDate9", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("PaymentDate9", "Payment Date 9")
  End If

  Return returnValue
    End Get

  End Property


  ''' <summary>
  ''' The check state is not stored anywhere: it is derived from PaymentDate9 on every read, True
  ''' exactly when the date has a value.
  ''' </summary>
  Public Property PaymentDate9_IsChecked As Boolean

    Get
      Return Me.PaymentDate9.HasValue
    End Get

    Set(value As Boolean)
      Dim oldValue As Boolean = Me.PaymentDate9.HasValue

      ' Unchecking clears the date through the PaymentDate9 setter; checking writes today's date
      ' at midnight and replaces any date already held, so setting True on a box that is already
      ' checked overwrites an older date with today.
      If value = False Then
        Me.PaymentDate9 = Nothing
      Else
        Me.PaymentDate9 = Date.Now.Date
      End If

      ' PaymentDate9_Visible is announced here because in list view it depends on whether the date
      ' has a value, and the PaymentDate9 setter does not raise it.
      Me.RaisePropertyChanged("PaymentDate9_IsChecked")
    Me.RaisePropertyChanged("PaymentDate9_Visible")
    ' One toggle reports twice: the PaymentDate9 setter has already called PropertyModified for
    ' the date, and this call adds an entry under the check box name with the HasValue from before
    ' the change.
    PropertyModified("PaymentDate9_IsChecked", oldValue, True)

    End Set

  End Property


  Public ReadOnly Property PaymentDate9_Visible As Boolean

    Get
      ' The visibility hook decides first: Hide returns False, Show returns True, and Case Else
      ' hides any other answer. Default has an empty branch, and since Visual Basic cases never
      ' fall through, only Default leaves the Select and reaches the view mode rule below.
      Select Case Me.UserCodeCheckVisibility("PaymentDate9")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  ' In list view an unset date hides the field; in any other view mode a Default answer shows it.
  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Not Me.PaymentDate9.HasValue Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property PaymentDate9_ToolTip As String

    Get
      ' Visual Basic's = treats Nothing as equal to "", so the generic prompt replaces both an
      ' empty and a Nothing answer from the tooltip hook.
      Dim returnValue As String = Me.UserDefinedToolTip("PaymentDate9")
      If returnValue = "" Then returnValue = "Enter PaymentDate9"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property PaymentDate10_Formatted As String

    Get
      Dim formattedValue As String = ""
      ' The formatting hook is asked first; if it declines, a set date becomes two-digit day,
      ' abbreviated month name and two-digit year, with month names taken from the UI culture,
      ' while an unset date leaves the empty string.
      If Me.UserGetFormattedValue("PaymentDate10", formattedValue) = False Then
    If Me.PaymentDate10.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate10)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "PaymentDate10")>
  Public Property PaymentDate10 As Date?

    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.PaymentDate10
      End If

    End Get

    Set(value As Date?)

  ' oldValue has to be read before ChangePropertyValue runs, since afterwards
  ' ItemModel.PaymentDate10 may already hold the new date.
  Dim oldValue As Date? = ItemModel.PaymentDate10

  If ChangePropertyValue(Of Date?)(ItemModel.PaymentDate10, value, "PaymentDate10") Then
    RaisePropertyChanged("PaymentDate10")
    ' PaymentDate10_Formatted is raised alongside the value because its text is derived from
    ' PaymentDate10 on each read and is not cached.
    RaisePropertyChanged("PaymentDate10_Formatted")
  End If

        ItemModel.MarkAsModified()
        ' Only an attached row passes the dirty state on to ParentCollection; a detached row
        ' changes only its own flags.
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("PaymentDate10", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property PaymentDate10_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("PaymentDate10", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("PaymentDate10", "Payment Date 10")
  End If

  Return returnValue
    End Get

  End Property


  Public Property PaymentDate10_IsChecked As Boolean

    Get
      Return Me.PaymentDate10.HasValue
    End Get

    Set(value As Boolean)
      Dim oldValue As Boolean = Me.PaymentDate10.HasValue

      If value = False Then
        Me.PaymentDate10 = Nothing
      Else
        ' Date.Now.Date takes the local date with the time part zeroed, so the stored value
        ' carries no time of day.
        Me.PaymentDate10 = Date.Now.Date
      End If

      Me.RaisePropertyChanged("PaymentDate10_IsChecked")
    Me.RaisePropertyChanged("PaymentDate10_Visible")
    PropertyModified("PaymentDate10_IsChecked", oldValue, True)

    End Set

  End Property


  Public ReadOnly Property PaymentDate10_Visible As Boolean

    Get
      ' For example, a Default answer in list view with PaymentDate10 unset returns False below,
      ' while the same answer in any non-list view returns True.
      Select Case Me.UserCodeCheckVisibility("PaymentDate10")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Not Me.PaymentDate10.HasValue Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property PaymentDate10_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("PaymentDate10")
      ' The default tooltip uses the raw field name, not the spaced label text.
      If returnValue = "" Then returnValue = "Enter PaymentDate10"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property PaymentDate11_Formatted As String

    Get
      Dim formattedValue As String = ""
      ' The date is formatted with CurrentUICulture as the provider, so the abbreviated month name
      ' follows the user's display language rather than the thread's formatting culture.
      If Me.UserGetFormattedValue("PaymentDate11", formattedValue) = False Then
    If Me.PaymentDate11.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate11)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "PaymentDate11")>
  Public Property PaymentDate11 As Date?

    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.PaymentDate11
      End If

    End Get

    Set(value As Date?)

  Dim oldValue As Date? = ItemModel.PaymentDate11

  ' If ChangePropertyValue reports no change, neither PaymentDate11 nor PaymentDate11_Formatted is
  ' announced, yet the flags below are still set.
  If ChangePropertyValue(Of Date?)(ItemModel.PaymentDate11, value, "PaymentDate11") Then
    RaisePropertyChanged("PaymentDate11")
    RaisePropertyChanged("PaymentDate11_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("PaymentDate11", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property PaymentDate11_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("PaymentDate11", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("PaymentDate11", "Payment Date 11")
  End If

  Return returnValue
    End Get

  End Property


  Public Property PaymentDate11_IsChecked As Boolean

    Get
      Return Me.PaymentDate11.HasValue
    End Get

    Set(value As Boolean)
      Dim oldValue As Boolean = Me.PaymentDate11.HasValue

      If value = False Then
        ' Clearing goes through the full PaymentDate11 setter, so it passes the same change check,
        ' dirty flags and PropertyModified call as any other edit.
        Me.PaymentDate11 = Nothing
      Else
        Me.PaymentDate11 = Date.Now.Date
      End If

      Me.RaisePropertyChanged("PaymentDate11_IsChecked")
    Me.RaisePropertyChanged("PaymentDate11_Visible")
    PropertyModified("PaymentDate11_IsChecked", oldValue, True)

    End Set

  End Property


  Public ReadOnly Property PaymentDate11_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("PaymentDate11")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  ' Trace: with the hook answering Default, view mode List and PaymentDate11 holding a date, the
  ' result is True; clearing the date flips it to False, which is why the check box setter
  ' re-announces visibility.
  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Not Me.PaymentDate11.HasValue Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property PaymentDate11_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("PaymentDate11")
      If returnValue = "" Then returnValue = "Enter PaymentDate11"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property PaymentDate12_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("PaymentDate12", formattedValue) = False Then
    If Me.PaymentDate12.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PaymentDate12)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "PaymentDate12")>
  Public Property PaymentDate12 As Date?

    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.PaymentDate12
      End If

    End Get

    Set(value As Date?)

  Dim oldValue As Date? = ItemModel.PaymentDate12

  ' Both notifications use literal names, so renaming the property requires updating these
  ' strings.
  If ChangePropertyValue(Of Date?)(ItemModel.PaymentDate12, value, "PaymentDate12") Then
    RaisePropertyChanged("PaymentDate12")
    RaisePropertyChanged("PaymentDate12_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("PaymentDate12", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property PaymentDate12_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("PaymentDate12", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("PaymentDate12", "Payment Date 12")
  End If

  Return returnValue
    End Get

  End Property


  Public Property PaymentDate12_IsChecked As Boolean

    Get
      Return Me.PaymentDate12.HasValue
    End Get

    Set(value As Boolean)
      Dim oldValue As Boolean = Me.PaymentDate12.HasValue

      If value = False Then
        Me.PaymentDate12 = Nothing
      Else
        Me.PaymentDate12 = Date.Now.Date
      End If

      Me.RaisePropertyChanged("PaymentDate12_IsChecked")
    Me.RaisePropertyChanged("PaymentDate12_Visible")
    PropertyModified("PaymentDate12_IsChecked", oldValue, True)

    End Set

  End Property


  Public ReadOnly Property PaymentDate12_Visible As Boolean

    Get
      ' Any answer other than Hide, Show or Default falls to Case Else and hides the field
      ' regardless of view mode.
      Select Case Me.UserCodeCheckVisibility("PaymentDate12")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Not Me.PaymentDate12.HasValue Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property PaymentDate12_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("PaymentDate12")
      If returnValue = "" Then returnValue = "Enter PaymentDate12"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment2_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment2", formattedValue) = False Then
    ' Unlike the dates, "{0:c}" here passes no format provider, so the currency symbol and
    ' separators come from the thread's CurrentCulture rather than CurrentUICulture; under en-US,
    ' 1234.5 becomes "$1,234.50". Zero is formatted too, so this fallback is never empty.
    formattedValue = String.Format("{0:c}", Payment2)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "Payment2")>
  Public Property Payment2 As Decimal

    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode shows a sample amount of 1, which formats as one currency unit and keeps the
        ' field visible in list view.
        Return 1
      Else
  ' Return Nothing from a Decimal getter yields 0, so an unbound item reads as a zero payment, and
  ' the list-view rule then hides it.
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.Payment2
      End If

    End Get

    Set(value As Decimal)

  ' As with the dates, an item must be bound here; oldValue keeps the amount from before the
  ' change for PropertyModified.
  Dim oldValue As Decimal = ItemModel.Payment2

  If ChangePropertyValue(Of Decimal)(ItemModel.Payment2, value, "Payment2") Then
    RaisePropertyChanged("Payment2")
    ' Payment2_Formatted is re-announced because its currency text is recomputed from Payment2 on
    ' every read.
    RaisePropertyChanged("Payment2_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("Payment2", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property Payment2_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("Payment2", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("Payment2", "Payment 2")
  End If

  Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment2_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("Payment2")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    ' In list view only a zero amount hides the field; any nonzero amount, negative ones included,
    ' is shown. For example, -5 shows and 0 hides.
    If Me.Payment2 = 0 Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property Payment2_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("Payment2")
      If returnValue = "" Then returnValue = "Enter Payment2"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment3_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment3", formattedValue) = False Then
    formattedValue = String.Format("{0:c}", Payment3)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "Payment3")>
  Public Property Payment3 As Decimal

    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.Payment3
      End If

    End Get

    Set(value As Decimal)

  Dim oldValue As Decimal = ItemModel.Payment3

  If ChangePropertyValue(Of Decimal)(ItemModel.Payment3, value, "Payment3") Then
    RaisePropertyChanged("Payment3")
    RaisePropertyChanged("Payment3_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("Payment3", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property Payment3_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("Payment3", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("Payment3", "Payment 3")
  End If

  Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment3_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("Payment3")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    ' Payment3 is read through its own getter, so in design mode the sample value 1 keeps the
    ' field visible in list view.
    If Me.Payment3 = 0 Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property Payment3_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("Payment3")
      If returnValue = "" Then returnValue = "Enter Payment3"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment4_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment4", formattedValue) = False Then
    formattedValue = String.Format("{0:c}", Payment4)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "Payment4")>
  Public Property Payment4 As Decimal

    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.Payment4
      End If

    End Get

    Set(value As Decimal)

  Dim oldValue As Decimal = ItemModel.Payment4

  If ChangePropertyValue(Of Decimal)(ItemModel.Payment4, value, "Payment4") Then
    RaisePropertyChanged("Payment4")
    RaisePropertyChanged("Payment4_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    ' The old amount is recorded even when it equals the new one, since this call sits outside the
    ' change check.
    PropertyModified("Payment4", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property Payment4_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("Payment4", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("Payment4", "Payment 4")
  End If

  Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment4_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("Payment4")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Me.Payment4 = 0 Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property Payment4_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("Payment4")
      If returnValue = "" Then returnValue = "Enter Payment4"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment5_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment5", formattedValue) = False Then
    formattedValue = String.Format("{0:c}", Payment5)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "Payment5")>
  Public Property Payment5 As Decimal

    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.Payment5
      End If

    End Get

    Set(value As Decimal)

  Dim oldValue As Decimal = ItemModel.Payment5

  If ChangePropertyValue(Of Decimal)(ItemModel.Payment5, value, "Payment5") Then
    RaisePropertyChanged("Payment5")
    RaisePropertyChanged("Payment5_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("Payment5", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property Payment5_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("Payment5", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("Payment5", "Payment 5")
  End If

  Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment5_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("Payment5")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    ' An amount that rounds to zero only in its formatted text, such as 0.001 shown as "$0.00"
    ' under en-US, is still nonzero here and therefore shown.
    If Me.Payment5 = 0 Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property Payment5_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("Payment5")
      If returnValue = "" Then returnValue = "Enter Payment5"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment6_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment6", formattedValue) = False Then
    formattedValue = String.Format("{0:c}", Payment6)
  End If

  Return formattedValue
    End Get

  End Property


  <VSEditor("tblEventPayment", "Payment6")>
  Public Property Payment6 As Decimal

    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
  If ItemModel Is Nothing Then Return Nothing

        Return ItemModel.Payment6
      End If

    End Get

    Set(value As Decimal)

  Dim oldValue As Decimal = ItemModel.Payment6

  If ChangePropertyValue(Of Decimal)(ItemModel.Payment6, value, "Payment6") Then
    RaisePropertyChanged("Payment6")
    RaisePropertyChanged("Payment6_Formatted")
  End If

        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
    PropertyModified("Payment6", oldValue, True)
    End Set

  End Property


  Public ReadOnly Property Payment6_Label As String

    Get
      Dim returnValue As String = ""

      If Me.UserGetLabelDsc("Payment6", returnValue) = False Then
    returnValue = EnsembleViewModel.GetTextString("Payment6", "Payment 6")
  End If

  Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment6_Visible As Boolean

    Get
      Select Case Me.UserCodeCheckVisibility("Payment6")
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
      Return False
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
      Return True
    Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default

    Case Else
      Return False
  End Select

  If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.List Then
    If Me.Payment6 = 0 Then Return False Else Return True

  End If

  Return True
    End Get

  End Property


  Public ReadOnly Property Payment6_ToolTip As String

    Get
      Dim returnValue As String = Me.UserDefinedToolTip("Payment6")
      ' The fallback prompt "Enter Payment6" is fixed text and does not go through the text lookup
      ' used for labels.
      If returnValue = "" Then returnValue = "Enter Payment6"
      Return returnValue
    End Get

  End Property


  Public ReadOnly Property Payment7_Formatted As String

    Get
      Dim formattedValue As String = ""
      If Me.UserGetFormattedValue("Payment7", formattedValue) = False Then
    ' Payment7 is read through its property, so the same CurrentCulture currency rule and
    ' never-empty fallback apply as for the other payments.
    formattedValue = String.Format("{0:c}", Payment7)
  End If

  Return formattedValue
    End Get

  End Property


End Class
