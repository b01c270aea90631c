' Exposes the booker, two bursaries with their amounts, the debtor and a delivery amount of a hire
' record as bindable view-model properties. Each value getter reads from ItemModel when one is
' loaded, otherwise from LKHireViewModel by property name. Each setter writes only into ItemModel,
' raises change notifications, flags the item, its parent collection and this view model as
' modified, and then reports the edit through PropertyModified. Companion _Label, _Visible,
' _ToolTip and _Formatted properties first ask the user-code hooks for an override, and labels and
' formatted text fall back to defaults. The _IsChecked properties present a nullable reference as
' a checkbox, and unchecking clears the value through its own setter, so modification tracking
' follows the same path.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

  ''' <summary>
  ''' Visibility follows the user-code hook. Hide and Show are final, while KeepCurrentValue shows
  ''' the booker in Input mode only when one is set and shows it in every other view mode.
  ''' </summary>
  Public Overrides ReadOnly Property Booker_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Booker IsNot Nothing
          Else
            Return True
          End If
      End Select
      ' Reached only if the hook returns a value outside the three handled cases; Nothing converts
      ' to False for a Boolean, so the field is hidden.
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Tooltip text comes solely from the UserDefinedToolTip hook for the "Booker" key; unlike the
  ''' labels, no language-string fallback is applied.
  ''' </summary>
  Public Overrides ReadOnly Property Booker_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("Booker")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' Resolves the value in a fixed order: design mode returns a constant, then a loaded ItemModel
  ''' wins, and only without one is LKHireViewModel queried with the name "Bursary1". With neither,
  ''' the result has no value.
  ''' </summary>
  Public Overrides Property Bursary1 As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Bursary1
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of System.Nullable(Of Guid))("Bursary1")
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Guid))
      ' Writes happen only through ItemModel; when it is absent the assignment is dropped without
      ' error and LKHireViewModel is not updated.
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.Bursary1
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Bursary1, value, "Bursary1")
        ' Notifications fire only on an actual change, and Bursary1_Visible and
        ' Bursary1_Bursary1LK are re-raised because both depend on this value.
        If _Changed Then Me.RaisePropertyChanged("Bursary1") : Me.RaisePropertyChanged("Bursary1_Visible") : Me.RaisePropertyChanged("Bursary1_Bursary1LK")
        ' The steps from here run even when ChangePropertyValue reports no change, so assigning
        ' the same value still marks the item, the parent collection (when attached) and this view
        ' model as modified.
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        ' The value captured before the change is passed on, so the PropertyModified hook can
        ' compare before and after.
        Me.PropertyModified(Of System.Nullable(Of Guid))("Bursary1", _OldValue, True)

      End If
    End Set
  End Property


  ''' <summary>
  ''' UserGetLabelDsc returns True when user code supplies text in _Result. Otherwise the language
  ''' table is read with "Bursary1" as the key and "Bursary 1" as the fallback text.
  ''' </summary>
  Public Overrides ReadOnly Property Bursary1_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("Bursary1", _Result) Then _Result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' Checkbox view of the nullable Bursary1, where checked means a bursary reference is set.
  ''' </summary>
  Public Overrides Property Bursary1_IsChecked As Boolean
    Get
      Return Me.Bursary1.HasValue
    End Get
    Set(value As Boolean)
      Dim _OldValue As Boolean = Me.Bursary1.HasValue
      ' Unchecking clears Bursary1 through its setter, which raises the value notifications and
      ' marks the record modified.
      If value = False Then
        Me.Bursary1 = Nothing
      Else
        ' Checking with an empty AvailableBursaryLK cannot pick a bursary, so the user is shown a
        ' message and Bursary1 stays without a value; the getter then still reports unchecked.
        If Me.AvailableBursaryLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Me.Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
        Else
          ' With candidates present, the first entry of AvailableBursaryLK is assigned through
          ' Bursary1_BursaryLK.
          Me.Bursary1_BursaryLK = AvailableBursaryLK(0)
          Me.RaisePropertyChanged("Bursary1_BursaryLK")
        End If
      End If
      ' These notifications are raised in every branch, including the empty-list case, so a bound
      ' control re-reads the getter and picks up whatever state Bursary1 actually ended in.
      Me.RaisePropertyChanged("Bursary1_IsChecked")
      Me.RaisePropertyChanged("Bursary1_Visible")
      ' The old value reported is the HasValue captured before any branch ran, not the requested
      ' checkbox state.
      Me.PropertyModified(Of Boolean)("Bursary1_IsChecked", _OldValue, True)

    End Set
  End Property


  ''' <summary>
  ''' Input mode shows Bursary1 only when a bursary is set; other view modes show it unless the hook
  ''' says Hide.
  ''' </summary>
  Public Overrides ReadOnly Property Bursary1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Bursary1.HasValue
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property Bursary1_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("Bursary1")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' A user-code formatter takes precedence; otherwise the standard "c" currency format of the
  ''' current culture is used, so for example 1234.5 becomes "$1,234.50" under en-US.
  ''' </summary>
  Public ReadOnly Property Bursary1Amt_Formatted() As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetFormattedValue("Bursary1Amt", _Result) Then _Result = $"{Me.Bursary1Amt:c}"
      Return _Result
    End Get
  End Property

  ''' <summary>
  ''' Uses the same resolution order as Bursary1, except that design mode returns 1. With neither an
  ''' ItemModel nor an LKHireViewModel, Nothing becomes 0 for a Decimal.
  ''' </summary>
  Public Overrides Property Bursary1Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.Bursary1Amt
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of Decimal)("Bursary1Amt")
      Return Nothing
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.Bursary1Amt
        ' A changed amount also re-raises Bursary1Amt_Formatted, since that text is derived from
        ' this value; Bursary1Amt_Visible is not re-raised here.
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt")
        If _Changed Then Me.RaisePropertyChanged("Bursary1Amt") : Me.RaisePropertyChanged("Bursary1Amt_Formatted")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified(Of Decimal)("Bursary1Amt", _OldValue, True)

      End If
    End Set
  End Property


  Public Overrides ReadOnly Property Bursary1Amt_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("Bursary1Amt", _Result) Then _Result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' In Input mode the amount is shown only when it is non-zero: 0 hides it, 25.00 shows it.
  ''' </summary>
  Public Overrides ReadOnly Property Bursary1Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Bursary1Amt <> 0.00
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("Bursary1Amt")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' Mirrors Bursary1 field for field, reading and writing ItemModel.Bursary2 and the "Bursary2"
  ''' key.
  ''' </summary>
  Public Overrides Property Bursary2 As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Bursary2
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of System.Nullable(Of Guid))("Bursary2")
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.Bursary2
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Bursary2, value, "Bursary2")
        If _Changed Then Me.RaisePropertyChanged("Bursary2") : Me.RaisePropertyChanged("Bursary2_Visible") : Me.RaisePropertyChanged("Bursary2_Bursary2LK")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified(Of System.Nullable(Of Guid))("Bursary2", _OldValue, True)

      End If
    End Set
  End Property


  Public Overrides ReadOnly Property Bursary2_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("Bursary2", _Result) Then _Result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' Follows the same checkbox rules as Bursary1_IsChecked and draws from the same
  ''' AvailableBursaryLK list, so both bursaries default to its first entry when checked.
  ''' </summary>
  Public Overrides Property Bursary2_IsChecked As Boolean
    Get
      Return Me.Bursary2.HasValue
    End Get
    Set(value As Boolean)
      Dim _OldValue As Boolean = Me.Bursary2.HasValue
      If value = False Then
        Me.Bursary2 = Nothing
      Else
        If Me.AvailableBursaryLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Me.Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
        Else
          Me.Bursary2_BursaryLK = AvailableBursaryLK(0)
          Me.RaisePropertyChanged("Bursary2_BursaryLK")
        End If
      End If
      Me.RaisePropertyChanged("Bursary2_IsChecked")
      Me.RaisePropertyChanged("Bursary2_Visible")
      Me.PropertyModified(Of Boolean)("Bursary2_IsChecked", _OldValue, True)

    End Set
  End Property


  Public Overrides ReadOnly Property Bursary2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Bursary2.HasValue
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property Bursary2_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("Bursary2")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' Bursary2Amt text, built with the same hook-then-currency rule as Bursary1Amt_Formatted.
  ''' </summary>
  Public ReadOnly Property Bursary2Amt_Formatted() As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetFormattedValue("Bursary2Amt", _Result) Then _Result = $"{Me.Bursary2Amt:c}"
      Return _Result
    End Get
  End Property

  ''' <summary>
  ''' Reads and writes ItemModel.Bursary2Amt with the same fallback chain and modification tracking
  ''' as Bursary1Amt.
  ''' </summary>
  Public Overrides Property Bursary2Amt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.Bursary2Amt
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of Decimal)("Bursary2Amt")
      Return Nothing
    End Get
    Set(value As Decimal)
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.Bursary2Amt
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt")
        If _Changed Then Me.RaisePropertyChanged("Bursary2Amt") : Me.RaisePropertyChanged("Bursary2Amt_Formatted")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified(Of Decimal)("Bursary2Amt", _OldValue, True)

      End If
    End Set
  End Property


  Public Overrides ReadOnly Property Bursary2Amt_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("Bursary2Amt", _Result) Then _Result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' Hidden in Input mode while the amount is zero, unless the hook forces Show.
  ''' </summary>
  Public Overrides ReadOnly Property Bursary2Amt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2Amt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Bursary2Amt <> 0.00
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property

  Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("Bursary2Amt")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property

  ''' <summary>
  ''' Debtor follows the nullable-reference pattern of the bursaries, and a change also re-raises
  ''' Debtor_DebtorLK.
  ''' </summary>
  Public Overrides Property Debtor As System.Nullable(Of Guid)
    Get
      If Bootstrapper.IsDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Debtor
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of System.Nullable(Of Guid))("Debtor")
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Guid))
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.Debtor
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.Debtor, value, "Debtor")
        If _Changed Then Me.RaisePropertyChanged("Debtor") : Me.RaisePropertyChanged("Debtor_Visible") : Me.RaisePropertyChanged("Debtor_DebtorLK")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified(Of System.Nullable(Of Guid))("Debtor", _OldValue, True)

      End If
    End Set
  End Property


  Public Overrides ReadOnly Property Debtor_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("Debtor", _Result) Then _Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' Unlike the bursary checkboxes, setting True picks nothing here: Debtor stays unchanged, and
  ''' only the notifications and the modification record run.
  ''' </summary>
  Public Overrides Property Debtor_IsChecked As Boolean
    Get
      Return Me.Debtor.HasValue
    End Get
    Set(value As Boolean)
      Dim _OldValue As Boolean = Me.Debtor.HasValue
      If value = False Then
        ' Clearing goes through the Debtor setter, so the reset is tracked like any other edit.
        Me.Debtor = Nothing
      End If
      Me.RaisePropertyChanged("Debtor_IsChecked")
      Me.RaisePropertyChanged("Debtor_Visible")
      Me.PropertyModified(Of Boolean)("Debtor_IsChecked", _OldValue, True)

    End Set
  End Property


  Public Overrides ReadOnly Property Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.Debtor.HasValue
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property


  ''' <summary>
  ''' Currency text for DeliveryAmt, using the same user-hook-then-"c" rule as the bursary amounts.
  ''' </summary>
  Public ReadOnly Property DeliveryAmt_Formatted() As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetFormattedValue("DeliveryAmt", _Result) Then _Result = $"{Me.DeliveryAmt:c}"
      Return _Result
    End Get
  End Property

  ''' <summary>
  ''' DeliveryAmt and its companions are declared here without Overrides, unlike the other members.
  ''' The value still uses the ItemModel-then-LKHireViewModel fallback and the same setter tracking.
  ''' </summary>
  <VSEditor("tblHire", "DeliveryAmt")>
  Public Property DeliveryAmt As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.DeliveryAmt
      Dim xx As LKHireViewModel = Me.LKHireViewModel
      If xx IsNot Nothing Then Return xx.GetValue(Of Decimal)("DeliveryAmt")
      Return Nothing
    End Get
    Set(value As Decimal)
      ' Only a loaded ItemModel accepts the new amount. Notifications come only when
      ' ChangePropertyValue reports a change, while the modified flags are set whenever an
      ' ItemModel is present.
      If ItemModel IsNot Nothing Then
        Dim _OldValue = ItemModel.DeliveryAmt
        Dim _Changed As Boolean = Me.ChangePropertyValue(Of Decimal)(ItemModel.DeliveryAmt, value, "DeliveryAmt")
        If _Changed Then Me.RaisePropertyChanged("DeliveryAmt") : Me.RaisePropertyChanged("DeliveryAmt_Formatted")
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified(Of Decimal)("DeliveryAmt", _OldValue, True)

      End If
    End Set
  End Property


  Public ReadOnly Property DeliveryAmt_Label As String
    Get
      Dim _Result As String = ""
      If Not Me.UserGetLabelDsc("DeliveryAmt", _Result) Then _Result = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
      Return _Result
    End Get
  End Property


  ''' <summary>
  ''' Shown outside Input mode. In Input mode it is shown only while DeliveryAmt is non-zero, unless
  ''' the hook forces Show or Hide.
  ''' </summary>
  Public ReadOnly Property DeliveryAmt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DeliveryAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.KeepCurrentValue
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
            Return Me.DeliveryAmt <> 0.00
          Else
            Return True
          End If
      End Select
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' The tooltip comes straight from the user hook for "DeliveryAmt", with no language fallback.
  ''' </summary>
  Public ReadOnly Property DeliveryAmt_ToolTip As String
    Get
      Dim _UserDefinedToolTip As String = Me.UserDefinedToolTip("DeliveryAmt")
      If _UserDefinedToolTip = "" Then _UserDefinedToolTip = ""
      Return _UserDefinedToolTip
    End Get
  End Property













End Class
