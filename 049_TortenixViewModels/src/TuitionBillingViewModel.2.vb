' Provides bindable editing properties for a tuition billing record's bursary, discount, goods
' value, remission and VAT fields, each with helpers that supply label, display text, visibility
' and tooltip for a form. Each value getter reads from ItemModel when one is attached, otherwise
' from LKTuitionBillingViewModel by field name, and otherwise returns an empty value. Each setter
' writes through ChangePropertyValue, raises change notifications, then flags the item, the parent
' collection when attached, and this view model as modified before calling PropertyModified with
' the old value. The _IsChecked properties derive a checkbox state from whether a Guid field is
' set, and the visibility helpers hide empty fields only in Live view mode.
Imports Tortenix.Models
Imports Zendevio.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel


#Region "View Model Links"

    ''' <summary>
    ''' Bursary1 Amount
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get

            ' In design mode a fixed value is returned before any model is read, so a designer can
            ' render the form when neither ItemModel nor LKTuitionBillingViewModel exists.
            If Bootstrapper.isDesignMode Then
                Return 1D
            End If

            ' ItemModel takes precedence over LKTuitionBillingViewModel; the second source is
            ' consulted only when no item model is attached.
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.Bursary1Amt
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                ' The fallback looks the value up by the string "Bursary1Amt", so the key must
                ' match the name that LKTuitionBillingViewModel exposes for this field.
                Return LKTuitionBillingViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Nothing assigned to a Decimal becomes 0D, so when neither source exists the
                ' getter returns 0, the same as a stored amount of zero.
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            ' The setter has no fallback source: ItemModel must be attached before assignment, and
            ' the old value is captured before ChangePropertyValue can overwrite it.
            Dim oldValue As Decimal = ItemModel.Bursary1Amt

            ' Notifications are raised only when ChangePropertyValue returns True;
            ' Bursary1Amt_Formatted is raised as well because its text is derived from this
            ' amount.
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If

            ' The modified flags and the PropertyModified call run whether or not
            ' ChangePropertyValue reported a change, so assigning the current value still marks
            ' the item, its attached parent collection and this view model as modified.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Bursary1Amt", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim lvalue As String = ""
            ' A user-defined format wins when UserGetFormattedValue returns True; otherwise the
            ' amount is formatted as currency under the current culture, for example 1250.5
            ' becomes "£1,250.50" under en-GB.
            If UserGetFormattedValue("Bursary1Amt", lvalue) = False Then
                lvalue = String.Format("{0:c}", Bursary1Amt)
            End If
            Return lvalue
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim lvalue As String = ""
            ' UserGetLabelDsc fills lvalue and returns True when a user label exists; otherwise
            ' the text comes from EnsembleViewModel.GetTextString using the field key and the
            ' given default.
            If UserGetLabelDsc("Bursary1Amt", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            ' Visibility follows the user setting: NotVisible and Visible are fixed, while
            ' UserCanChoose depends on view mode and the value, so with Bursary1Amt = 0 the field
            ' is hidden in Live mode but shown in any other mode.
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    ' Only Live mode hides a zero amount; 0.01 or any negative amount still shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        If Bursary1Amt = 0D Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                ' Any other CheckVisibilityEnum value hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim lvalue As String = UserDefinedToolTip("Bursary1Amt")
            ' In Visual Basic a Nothing string compares equal to "", so a missing tooltip and an
            ' empty one both fall back to the default text.
            If lvalue = "" Then
                lvalue = "Enter Bursary1Amt"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    '''  Bursary1
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Bursary1")>
    Public Property Bursary1 As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' An unset ItemModel.Bursary1 yields Nothing, which the _IsChecked and _Visible
            ' properties read as no bursary selected.
            If ItemModel IsNot Nothing = True Then
                If ItemModel.Bursary1.HasValue = True Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                ' The Guid? type argument keeps a missing value as Nothing from the fallback
                ' source as well.
                Return LKTuitionBillingViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            ' The old value may be Nothing, and PropertyModified receives it unchanged, so
            ' clearing and setting the bursary are both recorded.
            Dim oldValue As Guid? = ItemModel.Bursary1

            If ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1") Then
                RaisePropertyChanged("Bursary1")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Bursary1", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("Bursary1", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    ''' The checkbox has no storage of its own; it is True exactly when Bursary1 holds a value.
    ''' </summary>
    Public Property Bursary1_IsChecked As Boolean
        Get
            Return Bursary1 IsNot Nothing
        End Get
        Set(value As Boolean)

            ' The checked state is captured before any change, so PropertyModified gets the prior
            ' checkbox state.
            Dim oldValue As Boolean = Bursary1 IsNot Nothing

            If value = False Then
                ' Unchecking clears the field through the Bursary1 setter, which also marks the
                ' item and parent collection modified.
                Bursary1 = Nothing
            Else
                ' With no bursaries available the user is told to define one and nothing is
                ' assigned, so Bursary1 keeps its previous value.
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Checking preselects the first available bursary through Bursary1_BursaryLK;
                    ' the user can change the choice afterwards.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Raising Bursary1_IsChecked makes the binding reread the getter, so if no bursary was
            ' assigned the checkbox returns to unchecked; Bursary1_Visible is raised because its
            ' Live-mode result depends on Bursary1.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")

            ' The change is recorded under the checkbox name regardless of which branch ran or
            ' whether Bursary1 actually changed.
            PropertyModified("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' In Live mode an unset bursary hides the field, while a bursary that is
                        ' set shows it.
                        If Bursary1 Is Nothing Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            ' UserDefinedToolTip is asked first; the built-in "Enter Bursary1" text is used only
            ' when it returns an empty string or Nothing.
            Dim lvalue As String = UserDefinedToolTip("Bursary1")
            If lvalue = "" Then
                lvalue = "Enter Bursary1"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    ''' Bursary2 Amount
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1D
            End If

            ' Same source order as Bursary1Amt: the attached item first, then
            ' LKTuitionBillingViewModel by name, else 0.
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.Bursary2Amt
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            ' ItemModel must be attached before assignment; the prior amount is kept for
            ' PropertyModified.
            Dim oldValue As Decimal = ItemModel.Bursary2Amt

            ' The formatted text is refreshed together with the amount, but only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If

            ' The modified bookkeeping runs for every assignment, including one that repeats the
            ' current value.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Bursary2Amt", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim lvalue As String = ""
            If UserGetFormattedValue("Bursary2Amt", lvalue) = False Then
                ' Without a user format the amount uses the culture's currency pattern, so 0D
                ' appears as "£0.00" under en-GB rather than as empty text.
                lvalue = String.Format("{0:c}", Bursary2Amt)
            End If
            Return lvalue
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("Bursary2Amt", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' A second bursary of 0 is hidden only in Live mode; a UserCanChoose field
                        ' stays visible in any other mode.
                        If Bursary2Amt = 0D Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim lvalue As String = UserDefinedToolTip("Bursary2Amt")
            If lvalue = "" Then
                lvalue = "Enter Bursary2Amt"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    '''  Bursary2
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Bursary2")>
    Public Property Bursary2 As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The HasValue branch returns either the stored Guid or Nothing, so an unset second
            ' bursary reads as Nothing.
            If ItemModel IsNot Nothing = True Then
                If ItemModel.Bursary2.HasValue = True Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Guid?)("Bursary2")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            ' ItemModel must be attached; the previous Guid, possibly Nothing, is passed to
            ' PropertyModified.
            Dim oldValue As Guid? = ItemModel.Bursary2

            If ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2") Then
                RaisePropertyChanged("Bursary2")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Bursary2", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("Bursary2", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return lvalue
        End Get
    End Property

    Public Property Bursary2_IsChecked As Boolean
        Get
            Return Bursary2 IsNot Nothing
        End Get
        Set(value As Boolean)

            ' The prior state is derived from Bursary2 before the setter changes anything.
            Dim oldValue As Boolean = Bursary2 IsNot Nothing

            If value = False Then
                ' Unchecking routes through the Bursary2 setter, so the cleared value is tracked
                ' like any other edit.
                Bursary2 = Nothing
            Else
                ' An empty AvailableBursaryLK list means nothing can be preselected; only the
                ' message is shown and Bursary2 keeps its value.
                If AvailableBursaryLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' The first available bursary becomes the default choice for the second
                    ' bursary as well, so both checkboxes can start with the same entry.
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' Rereading Bursary2_IsChecked lets the checkbox revert when nothing was assigned, and
            ' Bursary2_Visible is refreshed because it tests Bursary2.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")

            PropertyModified("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' In Live mode the field shows only while a second bursary is selected.
                        If Bursary2 Is Nothing Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            ' A blank user tooltip falls through to the built-in "Enter Bursary2" prompt.
            Dim lvalue As String = UserDefinedToolTip("Bursary2")
            If lvalue = "" Then
                lvalue = "Enter Bursary2"
            End If
            Return lvalue
        End Get
    End Property
    ''' <summary>
    '''  DiscountDsc
    ''' </summary>
    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim lvalue As String = ""
            ' The default label text "Discount" matches the default for Discount_Label, so both
            ' fields show the same caption unless a user label is defined.
            If UserGetLabelDsc("DiscountDsc", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' DiscountDsc is compared with "", so in Live mode both an empty
                        ' description and Nothing hide the field.
                        If DiscountDsc = "" Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DiscountDsc_ToolTip As String
        Get
            ' A blank user tooltip is replaced with the built-in prompt text.
            Dim lvalue As String = UserDefinedToolTip("DiscountDsc")
            If lvalue = "" Then
                lvalue = "Enter DiscountDsc"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    ''' discount
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Discount")>
    Public Property Discount As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1D
            End If

            ' The attached item is read first; with only LKTuitionBillingViewModel the value is
            ' fetched by the key "Discount".
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.Discount
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Decimal)("Discount")
            Else
                ' With no source available the Decimal result is 0D.
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            ' Assignment needs ItemModel; the previous discount is recorded for PropertyModified.
            Dim oldValue As Decimal = ItemModel.Discount

            ' Discount_Formatted is refreshed only when ChangePropertyValue reports a change,
            ' because it is derived from this amount.
            If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                RaisePropertyChanged("Discount")
                RaisePropertyChanged("Discount_Formatted")
            End If

            ' The item, the parent collection when Attached, and this view model are all marked
            ' modified on every assignment.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Discount", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim lvalue As String = ""
            If UserGetFormattedValue("Discount", lvalue) = False Then
                ' Falls back to currency formatting, for example 75 becomes "£75.00" under en-GB.
                lvalue = String.Format("{0:c}", Discount)
            End If
            Return lvalue
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("Discount", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' A zero discount is hidden in Live mode when the user may choose; any
                        ' nonzero discount shows.
                        If Discount = 0D Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Discount_ToolTip As String
        Get
            ' The built-in prompt is used when the user tooltip is empty or Nothing.
            Dim lvalue As String = UserDefinedToolTip("Discount")
            If lvalue = "" Then
                lvalue = "Enter Discount"
            End If
            Return lvalue
        End Get
    End Property


    ''' <summary>
    ''' goodsValue
    ''' </summary>
    <VSEditor("tblTuitionBilling", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1D
            End If

            ' Same precedence as the other amounts: item model, then LKTuitionBillingViewModel by
            ' name, then 0D.
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.GoodsValue
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            ' ItemModel must be present; the old goods value is captured before the change.
            Dim oldValue As Decimal = ItemModel.GoodsValue

            ' GoodsValue_Formatted is refreshed together with GoodsValue because its text is built
            ' from the value.
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If

            ' The modified flags are set even when the value is unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("GoodsValue", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim lvalue As String = ""
            If UserGetFormattedValue("GoodsValue", lvalue) = False Then
                ' Without a user format, 1234.5 becomes "£1,234.50" under en-GB; the result
                ' follows the current culture.
                lvalue = String.Format("{0:c}", GoodsValue)
            End If
            Return lvalue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("GoodsValue", lvalue) = False Then
                ' The built-in label "Goods Value" is used only when no user label is defined.
                lvalue = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' In Live mode a goods value of 0 hides the field; other view modes keep
                        ' it visible.
                        If GoodsValue = 0D Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim lvalue As String = UserDefinedToolTip("GoodsValue")
            ' The built-in prompt replaces an empty or Nothing user tooltip.
            If lvalue = "" Then
                lvalue = "Enter GoodsValue"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    '''  Remission
    ''' </summary>
    <VSEditor("tblTuitionBilling", "Remission")>
    Public Property Remission As Guid?
        Get

            If Bootstrapper.isDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' An unset remission reads as Nothing, which Remission_IsChecked and Remission_Visible
            ' treat as no remission chosen.
            If ItemModel IsNot Nothing = True Then
                If ItemModel.Remission.HasValue = True Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                ' The fallback lookup uses the key "Remission" and keeps Nothing when no value is
                ' present.
                Return LKTuitionBillingViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            ' ItemModel must be attached; the previous Guid, possibly Nothing, goes to
            ' PropertyModified.
            Dim oldValue As Guid? = ItemModel.Remission

            ' Only Remission is raised here; Remission_IsChecked and Remission_Visible are raised
            ' by the checkbox setter instead.
            If ChangePropertyValue(ItemModel.Remission, value, "Remission") Then
                RaisePropertyChanged("Remission")
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Remission", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("Remission", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return lvalue
        End Get
    End Property

    Public Property Remission_IsChecked As Boolean
        Get
            ' Checked exactly when a remission Guid is present; there is no separate stored flag.
            Return Remission IsNot Nothing
        End Get
        Set(value As Boolean)

            ' The prior checkbox state is read from Remission before any change.
            Dim oldValue As Boolean = Remission IsNot Nothing

            If value = False Then
                ' Clearing goes through the Remission setter, which marks the record modified.
                Remission = Nothing
            Else
                ' With no remissions defined the user is told to add one, and no remission is
                ' assigned.
                If AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Remission_Label, "No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' The first available remission is preselected through Remission_RemissionLK.
                    Remission_RemissionLK = AvailableRemissionLK(0)
                    RaisePropertyChanged("Remission_RemissionLK")
                End If
            End If
            ' Re-raising Remission_IsChecked makes the checkbox show the getter's result,
            ' unchecked if nothing was assigned, and Remission_Visible is raised because it
            ' depends on Remission.
            RaisePropertyChanged("Remission_IsChecked")
            RaisePropertyChanged("Remission_Visible")

            ' The checkbox change is recorded with its prior state even when the Remission value
            ' did not change.
            PropertyModified("Remission_IsChecked", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' In Live mode the remission field is hidden until a remission is
                        ' selected.
                        If Remission Is Nothing Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Remission_ToolTip As String
        Get
            ' A blank user tooltip falls back to "Enter Remission".
            Dim lvalue As String = UserDefinedToolTip("Remission")
            If lvalue = "" Then
                lvalue = "Enter Remission"
            End If
            Return lvalue
        End Get
    End Property
    ''' <summary>
    ''' Remission Amount
    ''' </summary>
    <VSEditor("tblTuitionBilling", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get

            If Bootstrapper.isDesignMode Then
                Return 1D
            End If

            ' Source order matches the other amounts: the attached item, then
            ' LKTuitionBillingViewModel by key, then 0D.
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.RemissionAmt
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Decimal)

            ' ItemModel must be attached; the old remission amount is kept for PropertyModified.
            Dim oldValue As Decimal = ItemModel.RemissionAmt

            ' RemissionAmt_Formatted is refreshed with the amount so the displayed currency text
            ' stays in step.
            If ChangePropertyValue(ItemModel.RemissionAmt, value, "RemissionAmt") Then
                RaisePropertyChanged("RemissionAmt")
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If

            ' Modification tracking runs on every assignment, whether or not the amount changed.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("RemissionAmt", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim lvalue As String = ""
            If UserGetFormattedValue("RemissionAmt", lvalue) = False Then
                ' Falls back to culture currency formatting, for example 200 becomes "£200.00"
                ' under en-GB.
                lvalue = String.Format("{0:c}", RemissionAmt)
            End If
            Return lvalue
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("RemissionAmt", lvalue) = False Then
                lvalue = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' A remission amount of 0 hides the field only in Live mode when the user
                        ' may choose.
                        If RemissionAmt = 0D Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim lvalue As String = UserDefinedToolTip("RemissionAmt")
            If lvalue = "" Then
                ' The built-in prompt is used when the user tooltip is empty or Nothing.
                lvalue = "Enter RemissionAmt"
            End If
            Return lvalue
        End Get
    End Property

    ''' <summary>
    '''  VATRate
    ''' </summary>
    <VSEditor("tblTuitionBilling", "VATRate")>
    Public Property VATRate As Single
        Get

            ' VATRate is a Single, so the design-mode value and the fallback below are Single
            ' values.
            If Bootstrapper.isDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing = True Then
                Return ItemModel.VATRate
            ElseIf LKTuitionBillingViewModel IsNot Nothing = True Then
                Return LKTuitionBillingViewModel.GetValue(Of Single)("VATRate")
            Else
                ' With no model the rate is 0, which VATRate_Visible treats as empty in Live mode.
                Return 0
            End If

        End Get
        Set(value As Single)

            ' ItemModel must be attached; the previous rate goes to PropertyModified.
            Dim oldValue As Single = ItemModel.VATRate

            ' Only VATRate is raised on change, because no derived property in this class is built
            ' from the rate.
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
            End If

            ' As with the other fields, the item, the attached parent collection and this view
            ' model are marked modified on every assignment.
            ItemModel.MarkAsModified()
            If Attached = True Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VATRate", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim lvalue As String = ""
            If UserGetLabelDsc("VATRate", lvalue) = False Then
                ' Without a user label the default text is "VATRate", the key itself.
                lvalue = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return lvalue
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCanChoose

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Live Then
                        ' In Live mode only a rate of exactly 0 hides the field; a rate such as
                        ' 0.2 shows.
                        If VATRate = 0F Then
                            Return False
                        End If
                    End If

                    'By default return true to always show all fields when designing
                    Return True
                ' Any other visibility value hides the VAT rate.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

End Class
