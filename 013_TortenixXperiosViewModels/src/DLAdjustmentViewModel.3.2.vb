Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Every field below follows one pattern: a value property read from ItemModel, with
    ''' LKDLAdjustmentViewModel as a read-only fallback, plus _Label, _Visible and _ToolTip
    ''' companions. The numeric amounts also have a _Formatted companion.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            ' The design-mode value is nonzero, so the zero check in DiscountCodeAmt_Visible
            ' does not hide the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1

            ElseIf Me.ItemModel IsNot Nothing Then
                ' ItemModel wins. When both sources exist, LKDLAdjustmentViewModel is never
                ' read.
                Return Me.ItemModel.DiscountCodeAmt
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            End If

            ' With neither source present, Nothing converts to the Decimal default, 0. Browse
            ' mode treats 0 as no value and hides the field.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            ' Without an ItemModel the assignment is dropped silently, so values read through
            ' LKDLAdjustmentViewModel cannot be edited here.
            If Me.ItemModel IsNot Nothing Then
                ' This is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the old value.
                Dim _PREV = Me.ItemModel.DiscountCodeAmt
                ' Change notifications are raised only when ChangePropertyValue reports True.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    Me.RaisePropertyChanged("DiscountCodeAmt")
                    ' The formatted text derives from the raw amount, so it is refreshed
                    ' together with it.
                    Me.RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                ' These lines run whether or not the value changed. Assigning the same value
                ' still marks the item, this view model and, when attached, the parent
                ' collection as modified, and it still records a property change.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item flags its ParentCollection. A detached one changes
                ' only its own state.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DiscountCodeAmt", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim _lbl = ""
            ' A user-defined label takes precedence. Otherwise the language string keyed by
            ' the field name is used, with the English text as its default.
            If Not Me.UserGetLabelDsc("DiscountCodeAmt", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            ' Hide and Show from user code are final. Unchecked falls back to the view mode:
            ' Browse hides a field with no value, and every other mode shows it. Any other
            ' result hides the field.
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In Browse, only an amount of exactly 0 counts as no value.
                            If Me.DiscountCodeAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("DiscountCodeAmt")
            ' In Visual Basic, Nothing = "" is True, so this turns a missing tooltip into an
            ' empty string. Callers get "" rather than Nothing.
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "DiscountCodeID")>
    Public Property DiscountCodeID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                ' If ItemModel exists but holds no discount code, the Return Nothing below
                ' applies. LKDLAdjustmentViewModel is not consulted, because the ElseIf chain
                ' has already matched.
                If Me.ItemModel.DiscountCodeID.HasValue Then
                    Return Me.ItemModel.DiscountCodeID
                End If
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of System.Nullable(Of System.Guid))("DiscountCodeID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.DiscountCodeID
                If Me.ChangePropertyValue(Me.ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    Me.RaisePropertyChanged("DiscountCodeID")
                    ' Browse visibility depends on HasValue, so it is re-evaluated whenever
                    ' the ID changes.
                    Me.RaisePropertyChanged("DiscountCodeID_Visible")
                    Me.RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DiscountCodeID", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return _lbl
        End Get
    End Property

    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            ' The check box has no state of its own; it mirrors whether a discount code is
            ' set.
            Return Me.DiscountCodeID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' This is recorded before any change, so PropertyModified gets the earlier checked
            ' state.
            Dim _PREV = Me.DiscountCodeID.HasValue
            If value = False Then
                ' Unchecking goes through the DiscountCodeID setter, so the clear is tracked
                ' like any other edit.
                Me.DiscountCodeID = Nothing
            Else

                ' Checking needs a code to select. With none available, only a message is
                ' shown and DiscountCodeID stays empty, so IsChecked still reads False
                ' afterwards.
                Select Case Me.AvailableDiscountCodeLK.Count
                    Case 0
                        BaseViewModel.DisplayMessage("Select " & Me.DiscountCodeID_Label, "No 'Discount Codes' found. Please close this form and define at least one 'Discount Code' in order to select this option")
                    Case Else
                        ' Checking always selects the first available code. Setting True while
                        ' a code is already chosen replaces that code with the first one.
                        Me.DiscountCodeID_DiscountCodeLK = Me.AvailableDiscountCodeLK(0)
                        Me.RaisePropertyChanged("DiscountCodeID_DiscountCodeLK")
                End Select

            End If
            ' This is raised unconditionally. A box ticked when no codes exist is re-read and
            ' returns to unchecked.
            Me.RaisePropertyChanged("DiscountCodeID_IsChecked")
            Me.RaisePropertyChanged("DiscountCodeID_Visible")
            Me.PropertyModified("DiscountCodeID_IsChecked", _PREV, True)
        End Set
    End Property

    ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null ID hides the field in Browse.
                            If Not Me.DiscountCodeID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("DiscountCodeID")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is editor metadata; the setter itself applies no length check.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "DiscountDsc", MaxLength:=255)>
    Public Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiscountDsc
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("DiscountDsc")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored rather than stored. To clear the description, assign "".
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim _PREV = Me.ItemModel.DiscountDsc
                    If Me.ChangePropertyValue(Me.ItemModel.DiscountDsc, value, "DiscountDsc") Then
                        Me.RaisePropertyChanged("DiscountDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("DiscountDsc", _PREV, True)
                End If
            End If
        End Set
    End Property

    ReadOnly Property DiscountDsc_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("DiscountDsc", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Because Nothing = "" in Visual Basic, a null description and an
                            ' empty one both hide the field in Browse.
                            If Me.DiscountDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("DiscountDsc")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim _Value = ""
            If Not Me.UserGetFormattedValue("GoodsValue", _Value) Then
                ' A user-defined format takes precedence. Otherwise "c" formats as currency in
                ' the current culture, e.g. 1234.5 becomes "$1,234.50" under en-US.
                _Value = String.Format("{0:c}", Me.GoodsValue)
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.GoodsValue
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("GoodsValue")
            End If

            ' As with DiscountCodeAmt, no source yields 0, which hides the field in Browse.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.GoodsValue
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.GoodsValue, value, "GoodsValue") Then
                    Me.RaisePropertyChanged("GoodsValue")
                    Me.RaisePropertyChanged("GoodsValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("GoodsValue", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property GoodsValue_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("GoodsValue", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.GoodsValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("GoodsValue")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    'NOTE: Override default default method, 'InvoiceTransID'
    Public Overrides Property InvoiceTransID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                ' Calls made through ContactLedgerViewModel reach this override, so the value
                ' comes from the adjustment's own ItemModel.
                Return Me.ItemModel.InvoiceTransID
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of System.Guid)("InvoiceTransID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.InvoiceTransID
                If Me.ChangePropertyValue(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    ' Visibility here does not depend on the value, so only the value itself
                    ' is raised.
                    Me.RaisePropertyChanged("InvoiceTransID")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("InvoiceTransID", _PREV, True)
            End If
        End Set
    End Property

    'NOTE: Override default default method, 'InvoiceTransID_Label'
    Public Overrides ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("InvoiceTransID", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return _lbl
        End Get
    End Property

    'NOTE: Override default default method, 'InvoiceTransID_Visible'
    Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            'Default behaviour:'
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            'NOTE:
                            'If ever this property is backed with a nullable, you can return "HasValue" as visibility 
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    'NOTE: Override default default method, 'InvoiceTransID_ToolTip'
    Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("InvoiceTransID")
            If _TooltipDsc = "" Then
                ' Unlike the other tooltips, an empty user tooltip falls back to a language
                ' string keyed "InvoiceTransID_ToolTip", whose default is empty.
                _TooltipDsc = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "")
            End If
            Return _TooltipDsc
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "LedgerCode")>
    Public Property LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LedgerCode
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of System.Guid)("LedgerCode")
            End If
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.LedgerCode
                If Me.ChangePropertyValue(Me.ItemModel.LedgerCode, value, "LedgerCode") Then
                    Me.RaisePropertyChanged("LedgerCode")
                    ' The lookup selection follows the code, so both are raised together.
                    Me.RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("LedgerCode", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property LedgerCode_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("LedgerCode", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property LedgerCode_Visible As Boolean
        Get
            ' LedgerCode has no empty-value check, so when visibility is Unchecked it shows in
            ' every view mode, Browse included.
            Select Case Me.UserCodeCheckVisibility("LedgerCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            Return True

                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("LedgerCode")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim _Value = ""
            If Not Me.UserGetFormattedValue("MultiDiscount", _Value) Then
                ' This uses the same currency formatting as GoodsValue. A user-defined format
                ' still takes precedence.
                _Value = String.Format("{0:c}", Me.MultiDiscount)
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "MultiDiscount")>
    Public Property MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscount
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("MultiDiscount")
            End If

            ' No source yields 0, which hides MultiDiscount in Browse.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.MultiDiscount
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    Me.RaisePropertyChanged("MultiDiscount")
                    Me.RaisePropertyChanged("MultiDiscount_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MultiDiscount", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property MultiDiscount_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("MultiDiscount", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MultiDiscount")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Me.MultiDiscount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property MultiDiscount_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("MultiDiscount")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 is editor metadata. The setter does not check length, and it ignores
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "MultiDiscountType", MaxLength:=1)>
    Public Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountType
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("MultiDiscountType")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim _PREV = Me.ItemModel.MultiDiscountType
                    If Me.ChangePropertyValue(Me.ItemModel.MultiDiscountType, value, "MultiDiscountType") Then
                        Me.RaisePropertyChanged("MultiDiscountType")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("MultiDiscountType", _PREV, True)
                End If
            End If
        End Set
    End Property

    ReadOnly Property MultiDiscountType_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("MultiDiscountType", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property MultiDiscountType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MultiDiscountType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Nothing and "" both hide the type in Browse.
                            If Me.MultiDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property MultiDiscountType_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("MultiDiscountType")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    ReadOnly Property MultiDiscountValue_Formatted As String
        Get
            Dim _Value = ""
            If Not Me.UserGetFormattedValue("MultiDiscountValue", _Value) Then
                ' "{0}" uses general formatting with no currency symbol and the culture's
                ' decimal separator, e.g. 12.5 becomes "12.5" under en-US.
                _Value = String.Format("{0}", Me.MultiDiscountValue)
            End If
            Return _Value
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "MultiDiscountValue")>
    Public Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MultiDiscountValue
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Single)("MultiDiscountValue")
            End If

            ' No source yields 0 as a Single, which hides the value in Browse.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            If Me.ItemModel IsNot Nothing Then
                Dim _PREV = Me.ItemModel.MultiDiscountValue
                If Me.ChangePropertyValue(Of Single)(Me.ItemModel.MultiDiscountValue, value, "MultiDiscountValue") Then
                    Me.RaisePropertyChanged("MultiDiscountValue")
                    Me.RaisePropertyChanged("MultiDiscountValue_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("MultiDiscountValue", _PREV, True)
            End If
        End Set
    End Property

    ReadOnly Property MultiDiscountValue_Label As String
        Get
            Dim _lbl = ""
            If Not Me.UserGetLabelDsc("MultiDiscountValue", _lbl) Then
                _lbl = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return _lbl
        End Get
    End Property

    ReadOnly Property MultiDiscountValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MultiDiscountValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' This is an exact comparison on a Single. Only 0 hides the value;
                            ' any nonzero remainder stays visible.
                            If Me.MultiDiscountValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property MultiDiscountValue_ToolTip As String
        Get
            Dim _TooltipDsc = Me.UserDefinedToolTip("MultiDiscountValue")
            If _TooltipDsc = "" Then
                _TooltipDsc = ""
            End If
            Return _TooltipDsc
        End Get
    End Property

    'NOTE: Override default default method, 'Narrative'
    Public Overrides Property Narrative As String
        Get
            ' Calls made through ContactLedgerViewModel reach this override, so the narrative
            ' is read from and written to the adjustment's ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"

            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Narrative
            ElseIf Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("Narrative")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, as with DiscountDsc. To clear the narrative, assign "".
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim _PREV = Me.ItemModel.Narrative
                    If Me.ChangePropertyValue(Me.ItemModel.Narrative, value, "Narrative") Then
                        Me.RaisePropertyChanged("Narrative")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified("Narrative", _PREV, True)
                End If
            End If
        End Set
    End Property
End Class
