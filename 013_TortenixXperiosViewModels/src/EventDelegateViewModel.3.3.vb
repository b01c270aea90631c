' Exposes fields of an underlying item model as bindable view-model properties, one group per
' field: the value itself plus label, visibility and tooltip companions, and formatted text for
' currency fields. Value getters read ItemModel when it exists, otherwise look the field up by
' name on LKEventDelegateViewModel, and return fixed values in design mode or when neither source
' exists. Setters write through ChangePropertyValue and raise notifications for the field and any
' companion that depends on it. They then flag the model, the parent collection and this view
' model as modified, and report the pre-change value to PropertyModified. Each companion first
' consults a User* hook and falls back to built-in logic only when the hook does not supply the
' answer.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel
    Public Overrides ReadOnly Property DelegateType3Qty_Label As String
        Get
            ' Starts empty so that, when UserGetLabelDsc returns True, whatever Result holds after
            ' that call is returned as the caption.
            Dim Result As String = ""
            If UserGetLabelDsc("DelegateType3Qty", Result) = False Then
                ' The hook declined, so the language lookup is asked for the field-name key, with
                ' the spaced-out readable text passed as its default.
                Result = XperiosLanguage.GetLanguageString("DelegateType3Qty", "Delegate Type 3Qty")
            End If
            Return Result
        End Get
    End Property
    Public Overrides ReadOnly Property DelegateType3Qty_Visible As Boolean
        Get
            ' The hook's verdict decides first: Hidden and Visible are final, and only
            ' UseDefaultLogic lets the field's own rule apply.
            Select Case UserCodeCheckVisibility("DelegateType3Qty")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    ' Default rule: in Browse mode an empty value hides the field, while editing
                    ' modes always show it so the user can fill it in.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For example, DelegateType3Qty = 0 gives False in Browse mode but True in
                        ' any other view mode, and a quantity of 3 gives True in every mode.
                        If DelegateType3Qty = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    ' Any enum value other than the three handled above hides the field.
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DelegateType3Qty_ToolTip As String
        Get
            ' The tooltip comes only from UserDefinedToolTip; there is no language-table fallback
            ' as there is for labels.
            Dim Result As String = UserDefinedToolTip("DelegateType3Qty")
            ' VB's = treats Nothing as equal to "", so a Nothing from the hook is turned into an
            ' empty string here and the getter never returns Nothing.
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DelegateType4Qty
    '==================================================================================================
    Public Overrides Property DelegateType4Qty As Integer
        Set(value As Integer)
            ' Without an item model the assignment is dropped silently: no notification is raised
            ' and no modified flag is set.
            If ItemModel Is Nothing Then Exit Property
            ' Captured before ChangePropertyValue runs so PropertyModified receives the pre-change
            ' value; for example, changing 2 to 5 reports PropertyModified("DelegateType4Qty", 2,
            ' True).
            Dim oldVal As Integer = ItemModel.DelegateType4Qty
            ' The notification depends on ChangePropertyValue returning True, which receives the
            ' model property, the new value and the field name.
            If ChangePropertyValue(ItemModel.DelegateType4Qty, value, "DelegateType4Qty") Then RaisePropertyChanged("DelegateType4Qty")
            ' These marks run whether or not ChangePropertyValue reported a change, so assigning
            ' the current value again still flags the model, the parent collection (only while
            ' Attached) and this view model as modified.
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reported last, after all modified flags are set, so anything reacting to
            ' PropertyModified sees the record already marked as changed.
            PropertyModified(Of Integer)("DelegateType4Qty", oldVal, True)
        End Set
        Get
            ' Fallback chain: design mode, then the item model, then a name-keyed lookup on
            ' LKEventDelegateViewModel, then zero.
            If Bootstrapper.IsDesignMode Then
                ' A nonzero design-time value also makes the default Browse-mode visibility rule
                ' show the field in the designer.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DelegateType4Qty
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The lookup is by the field's name string, so that string must match the name the
                ' lookup object knows.
                Return LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType4Qty")
            Else
                ' With no source the value is 0, which in Browse mode makes
                ' DelegateType4Qty_Visible return False under the default rule.
                Return 0
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DelegateType4Qty_Label As String
        Get
            Dim Result As String = ""
            ' Same hook-then-language-table order as the DelegateType3Qty label.
            If UserGetLabelDsc("DelegateType4Qty", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DelegateType4Qty", "Delegate Type 4Qty")
            End If
            Return Result
        End Get
    End Property
    Public Overrides ReadOnly Property DelegateType4Qty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DelegateType4Qty")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Zero quantity hides the field only in Browse mode; any nonzero quantity,
                        ' including a negative one, shows it.
                        If DelegateType4Qty = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DelegateType4Qty_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DelegateType4Qty")
            ' Normalises a Nothing tooltip to an empty string, as for DelegateType3Qty.
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositAmt
    '==================================================================================================
    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim Result As String = ""
            ' UserGetFormattedValue may supply the display text; only when it returns False is the
            ' built-in currency format used.
            If UserGetFormattedValue("DepositAmt", Result) = False Then
                ' "{0:c}" formats with the current culture's currency settings, so 1234.5 shows as
                ' "$1,234.50" under en-US; it reads the DepositAmt property, so it follows the
                ' same fallback chain and shows 1 as currency in design mode.
                Result = String.Format("{0:c}", DepositAmt)
            End If
            Return Result
        End Get
    End Property
    Public Overrides Property DepositAmt As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositAmt
            ' DepositAmt_Formatted has no setter of its own, so it is notified here too; without
            ' that, bound formatted text would keep showing the old amount.
            If ChangePropertyValue(ItemModel.DepositAmt, value, "DepositAmt") Then
                RaisePropertyChanged("DepositAmt")
                RaisePropertyChanged("DepositAmt_Formatted")
            End If
            ' Modified flags are set even when the amount did not change, as for DelegateType4Qty.
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified receives the amount held before the write, read from ItemModel
            ' rather than through the getter.
            PropertyModified(Of Decimal)("DepositAmt", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which the Formatted companion shows as one unit of
                ' currency.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Same name-keyed lookup as for DelegateType4Qty, typed as Decimal.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositAmt")
            Else
                Return 0
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DepositAmt_Label As String
        Get
            Dim Result As String = ""
            ' Hook first, then the language key "DepositAmt" with its readable default text.
            If UserGetLabelDsc("DepositAmt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return Result
        End Get
    End Property
    Public Overrides ReadOnly Property DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A zero deposit hides the field in Browse mode; for example, DepositAmt =
                        ' 0 gives False, while 0.01 or -5 gives True.
                        If DepositAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DepositAmt_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositAmt")
            ' Nothing from the hook becomes "" through VB's string equality.
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositBursary1Amt
    '==================================================================================================
    Public ReadOnly Property DepositBursary1Amt_Formatted As String
        Get
            Dim Result As String = ""
            ' Hook first; the fallback is the culture currency format of the DepositBursary1Amt
            ' property value.
            If UserGetFormattedValue("DepositBursary1Amt", Result) = False Then
                Result = String.Format("{0:c}", DepositBursary1Amt)
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Declared without Overrides, unlike DepositAmt, but it uses the same write-through and
    ''' modified-flag sequence.
    ''' </summary>
    Public Property DepositBursary1Amt As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositBursary1Amt
            ' The value and its formatted text are notified together, and only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.DepositBursary1Amt, value, "DepositBursary1Amt") Then
                RaisePropertyChanged("DepositBursary1Amt")
                RaisePropertyChanged("DepositBursary1Amt_Formatted")
            End If
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reports the pre-write bursary amount captured from ItemModel.
            PropertyModified(Of Decimal)("DepositBursary1Amt", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositBursary1Amt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Used only when there is no item model; in that case the setter above ignores
                ' assignments, so the value here cannot be changed through this view model.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary1Amt")
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_Label As String
        Get
            Dim Result As String = ""
            ' Caption comes from the hook, or else from the language key "DepositBursary1Amt".
            If UserGetLabelDsc("DepositBursary1Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositBursary1Amt", "Deposit Bursary 1Amt")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositBursary1Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a zero bursary amount hides the field; other modes always
                        ' show it.
                        If DepositBursary1Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DepositBursary1Amt_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositBursary1Amt")
            ' A Nothing tooltip is normalised to "".
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositBursary2Amt
    '==================================================================================================
    Public ReadOnly Property DepositBursary2Amt_Formatted As String
        Get
            Dim Result As String = ""
            ' The culture currency format is used only when UserGetFormattedValue returns False.
            If UserGetFormattedValue("DepositBursary2Amt", Result) = False Then
                Result = String.Format("{0:c}", DepositBursary2Amt)
            End If
            Return Result
        End Get
    End Property
    Public Property DepositBursary2Amt As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositBursary2Amt
            ' Notifies DepositBursary2Amt and its formatted text together so bound displays stay
            ' in step.
            If ChangePropertyValue(ItemModel.DepositBursary2Amt, value, "DepositBursary2Amt") Then
                RaisePropertyChanged("DepositBursary2Amt")
                RaisePropertyChanged("DepositBursary2Amt_Formatted")
            End If
            ' Marks the model as modified even when the assigned amount equals the stored one.
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Decimal)("DepositBursary2Amt", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositBursary2Amt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary2Amt")
            Else
                ' Zero when there is no model and no lookup object, which hides the field in
                ' Browse mode.
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepositBursary2Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositBursary2Amt", "Deposit Bursary 2Amt")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_Visible As Boolean
        Get
            ' Visibility hook first; UseDefaultLogic falls through to the zero check below.
            Select Case UserCodeCheckVisibility("DepositBursary2Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For example, DepositBursary2Amt = 0 in Browse mode gives False; in any
                        ' other mode it gives True.
                        If DepositBursary2Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DepositBursary2Amt_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositBursary2Amt")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositDiscountCodeAmt
    '==================================================================================================
    Public ReadOnly Property DepositDiscountCodeAmt_Formatted As String
        Get
            Dim Result As String = ""
            ' The hook may override the display text; otherwise the current culture's currency
            ' format is applied.
            If UserGetFormattedValue("DepositDiscountCodeAmt", Result) = False Then
                Result = String.Format("{0:c}", DepositDiscountCodeAmt)
            End If
            Return Result
        End Get
    End Property
    Public Property DepositDiscountCodeAmt As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositDiscountCodeAmt
            ' Both DepositDiscountCodeAmt and its formatted companion are refreshed only on a
            ' reported change.
            If ChangePropertyValue(ItemModel.DepositDiscountCodeAmt, value, "DepositDiscountCodeAmt") Then
                RaisePropertyChanged("DepositDiscountCodeAmt")
                RaisePropertyChanged("DepositDiscountCodeAmt_Formatted")
            End If
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Reports the value held before the write so listeners can compare old and new.
            PropertyModified(Of Decimal)("DepositDiscountCodeAmt", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositDiscountCodeAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositDiscountCodeAmt")
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_Label As String
        Get
            Dim Result As String = ""
            ' Label lookup falls back to the language key "DepositDiscountCodeAmt" when the hook
            ' returns False.
            If UserGetLabelDsc("DepositDiscountCodeAmt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositDiscountCodeAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A zero discount amount hides the field in Browse mode only.
                        If DepositDiscountCodeAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DepositDiscountCodeAmt_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositDiscountCodeAmt")
            ' Nothing from UserDefinedToolTip becomes an empty string.
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositGoodsValue
    '==================================================================================================
    Public ReadOnly Property DepositGoodsValue_Formatted As String
        Get
            Dim Result As String = ""
            ' Falls back to the culture currency format of DepositGoodsValue when the hook
            ' declines.
            If UserGetFormattedValue("DepositGoodsValue", Result) = False Then
                Result = String.Format("{0:c}", DepositGoodsValue)
            End If
            Return Result
        End Get
    End Property
    Public Property DepositGoodsValue As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositGoodsValue
            ' The value and its formatted text are notified as a pair.
            If ChangePropertyValue(ItemModel.DepositGoodsValue, value, "DepositGoodsValue") Then
                RaisePropertyChanged("DepositGoodsValue")
                RaisePropertyChanged("DepositGoodsValue_Formatted")
            End If
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' Called after the modified flags, with the goods value captured before the write.
            PropertyModified(Of Decimal)("DepositGoodsValue", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositGoodsValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Name-keyed Decimal lookup, used only when ItemModel is Nothing.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositGoodsValue")
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("DepositGoodsValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositGoodsValue", "Deposit Goods Value")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositGoodsValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a goods value of zero hides the field; any other value
                        ' shows it.
                        If DepositGoodsValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DepositGoodsValue_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositGoodsValue")
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositInvoiceTransID
    '==================================================================================================
    Public Overrides Property DepositInvoiceTransID As Guid?
        Set(value As Guid?)
            ' Dropped silently when there is no item model; this also means clearing through
            ' DepositInvoiceTransID_IsChecked has no effect then.
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Guid? = ItemModel.DepositInvoiceTransID
            ' Besides the value, notifies the visibility and lookup companions, because
            ' Browse-mode visibility depends on whether the ID is Nothing.
            If ChangePropertyValue(ItemModel.DepositInvoiceTransID, value, "DepositInvoiceTransID") Then
                RaisePropertyChanged("DepositInvoiceTransID")
                RaisePropertyChanged("DepositInvoiceTransID_Visible")
                RaisePropertyChanged("DepositInvoiceTransID_DepositInvoiceTransIDLK")
            End If
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' For a nullable ID, the old value passed here may be Nothing when the ID is first
            ' assigned.
            PropertyModified(Of Guid?)("DepositInvoiceTransID", oldVal, True)
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed non-null Guid, so the designer sees the field as set
                ' and the checkbox as checked.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DepositInvoiceTransID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.DepositInvoiceTransID
                End If
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' Nullable lookup by name, so a missing value stays Nothing instead of becoming a
                ' default Guid.
                Return LKEventDelegateViewModel.GetValue(Of Guid?)("DepositInvoiceTransID")
            Else
                ' Nothing, not an empty Guid, when no source exists; the IsChecked and Visible
                ' companions test for Nothing.
                Return Nothing
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim Result As String = ""
            ' Caption from the hook, otherwise from the language key "DepositInvoiceTransID".
            If UserGetLabelDsc("DepositInvoiceTransID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return Result
        End Get
    End Property
    Public Overrides Property DepositInvoiceTransID_IsChecked As Boolean
        Set(value As Boolean)
            ' The old checkbox state is derived from whether an ID is present, not stored
            ' separately.
            Dim oldVal As Boolean = DepositInvoiceTransID.HasValue
            ' Only unchecking acts: it clears the ID through the full property setter, and
            ' checking never creates an ID, so the getter keeps returning False until an ID is
            ' assigned. For example, with an ID set, unchecking raises the ID's own notifications,
            ' then these, and reports PropertyModified("DepositInvoiceTransID_IsChecked", True,
            ' True).
            If value = False Then DepositInvoiceTransID = Nothing
            ' Raised even when nothing changed, such as when checking with no ID present.
            RaisePropertyChanged("DepositInvoiceTransID_IsChecked")
            RaisePropertyChanged("DepositInvoiceTransID_Visible")
            PropertyModified(Of Boolean)("DepositInvoiceTransID_IsChecked", oldVal, True)
        End Set
        Get
            ' Checked exactly when an ID is present, so the state always reflects
            ' DepositInvoiceTransID.
            If Not DepositInvoiceTransID Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DepositInvoiceTransID_Visible As Boolean
        Get
            ' The hook decides first; UseDefaultLogic falls through to the null check below.
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing ID hides the field; editing modes always show
                        ' it so an ID can be entered.
                        If DepositInvoiceTransID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DepositInvoiceTransID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DepositInvoiceTransID")
            ' Nothing from the hook is normalised to an empty string.
            If Result = "" Then
                Result = ""
            End If
            Return Result
        End Get
    End Property
    '==================================================================================================
    '==    Attributes generated from : DepositVATValue
    '==================================================================================================
    Public ReadOnly Property DepositVATValue_Formatted As String
        Get
            Dim Result As String = ""
            ' The hook may supply the text; otherwise DepositVATValue is shown in the current
            ' culture's currency format.
            If UserGetFormattedValue("DepositVATValue", Result) = False Then
                Result = String.Format("{0:c}", DepositVATValue)
            End If
            Return Result
        End Get
    End Property
    Public Property DepositVATValue As Decimal
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim oldVal As Decimal = ItemModel.DepositVATValue
            ' The VAT value and its formatted text are notified together, and only when
            ' ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.DepositVATValue, value, "DepositVATValue") Then
                RaisePropertyChanged("DepositVATValue")
                RaisePropertyChanged("DepositVATValue_Formatted")
            End If
            ' Modified flags are set even for a same-value assignment, as for the other amounts.
            CType(ItemModel, BaseModel).MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Decimal)("DepositVATValue", oldVal, True)
        End Set
        Get
            ' Same fallback chain as the other Decimal fields: design value 1, model, name lookup,
            ' then 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DepositVATValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("DepositVATValue")
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property DepositVATValue_Label As String
        Get
            Dim Result As String = ""
            ' Hook first, then the language key "DepositVATValue" with its default caption.
            If UserGetLabelDsc("DepositVATValue", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DepositVATValue", "Deposit VATValue")
            End If
            Return Result
        End Get
    End Property


End Class
