' Exposes a set of money amounts and one nullable transaction ID of an event-delegate record as
' bindable properties. Each value comes with companion properties for a label, a visibility flag
' and a tooltip, and the Decimal amounts also get a currency-formatted string. Getters read from
' ItemModel when it is set, otherwise from LKEventDelegateViewModel by column name, and return
' fixed values in design mode. Setters write through ChangePropertyValue, notify bindings, then
' flag the item, its parent collection and this object as modified before reporting the old value
' to PropertyModified. Labels, tooltips, formatting and visibility each ask a user hook first and
' use built-in text or rules only when the hook supplies nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel



    ''' <summary>
    ''' The getter checks its sources in a fixed order: design mode first, then the bound ItemModel,
    ''' then the lookup view model, and finally no source at all. The same order is repeated for
    ''' every value property below.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositBursary1Amt")>
    Public Property DepositBursary1Amt As Decimal
        Get
            ' Design mode returns 1 before either model is touched, so no data object has to exist
            ' for the value to be read.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            ' ItemModel takes priority. When both ItemModel and the lookup object are present, the
            ' lookup object is never consulted.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.DepositBursary1Amt
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary1Amt")
            Else
                ' Nothing converted to Decimal is 0, so with neither source this reads as zero.
                ' AutoHide visibility then treats it the same as a stored zero.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old value is captured before the write so that PropertyModified receives the
            ' pre-change amount. Reading it after ChangePropertyValue would pass the new value
            ' twice. The setter needs ItemModel to be present and has no lookup-object branch like
            ' the getter.
            Dim ov As Decimal = Me.ItemModel.DepositBursary1Amt
            ' Notifications depend on ChangePropertyValue returning True. The _Formatted
            ' notification is needed because that string is computed from this amount, and bound
            ' controls would otherwise keep showing the stale text.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.DepositBursary1Amt, value, "DepositBursary1Amt") = True Then
                RaisePropertyChanged("DepositBursary1Amt")
                RaisePropertyChanged("DepositBursary1Amt_Formatted")
            End If

            ' These steps run whether or not ChangePropertyValue reported a change, so assigning
            ' the current value again still marks the item, its collection and this object as
            ' modified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while Attached is True. A detached item
            ' records the change on itself alone.
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            ' The old value captured at the top is reported here together with the property name.
            ' This happens after all modified flags are set.
            PropertyModified(Of Decimal)("DepositBursary1Amt", ov, True)
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the user hook when it answers True. Otherwise it comes from the shared
    ''' text lookup, keyed by the column name, with a spaced-out default caption.
    ''' </summary>
    Public ReadOnly Property DepositBursary1Amt_Label As String
        Get
            Dim ds As String = ""
            ' ds starts empty and is passed to the hook. When the hook returns True, whatever it
            ' left in ds is returned unchanged, including an empty string.
            If UserGetLabelDsc("DepositBursary1Amt", ds) = False Then
                ds = EnsembleViewModel.GetTextString("DepositBursary1Amt", "Deposit Bursary 1Amt")
            End If
            Return ds
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by the user hook's CheckVisibilityEnum answer. Hide and Show are
    ''' final. AutoHide hides a zero amount only in view mode, and any other answer hides the field.
    ''' </summary>
    Public ReadOnly Property DepositBursary1Amt_Visible As Boolean
        Get
            ' For example, under AutoHide with ViewMode = View and an amount of 0, the result is
            ' False. The same zero in any other view mode gives True, so an editable form still
            ' shows the field for input.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DepositBursary1Amt")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DepositBursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' The tooltip uses the user hook's text when it is non-empty, otherwise a fixed "Enter ..."
    ''' prompt built from the property name.
    ''' </summary>
    Public ReadOnly Property DepositBursary1Amt_ToolTip As String
        Get
            Dim ret As String = Me.UserDefinedToolTip("DepositBursary1Amt")
            ' In Visual Basic, comparing a string with "" using = is also True for Nothing, so a
            ' hook returning Nothing falls back to the default prompt as well.
            If ret = "" Then
                ret = "Enter DepositBursary1Amt"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The formatted text comes from the user hook when it returns True, otherwise from the "{0:c}"
    ''' currency format. That format uses the current culture: 1234.5 under en-GB gives "£1,234.50",
    ''' and negative amounts follow the culture's negative currency pattern.
    ''' </summary>
    Public ReadOnly Property DepositBursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("DepositBursary2Amt", s) = False Then
                ' This reads the property getter rather than ItemModel, so design mode formats 1
                ' and a missing data source formats 0.
                s = String.Format("{0:c}", Me.DepositBursary2Amt)
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' Reads follow the same chain as the first amount: design-mode 1, ItemModel, lookup by the
    ''' "DepositBursary2Amt" column name, then Nothing, which becomes 0.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositBursary2Amt")>
    Public Property DepositBursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.DepositBursary2Amt
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositBursary2Amt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The pre-change amount is kept so that PropertyModified can be given the old value
            ' after the write.
            Dim ov As Decimal = Me.ItemModel.DepositBursary2Amt
            ' Both the raw and formatted names are raised, but only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.DepositBursary2Amt, value, "DepositBursary2Amt") = True Then
                RaisePropertyChanged("DepositBursary2Amt")
                RaisePropertyChanged("DepositBursary2Amt_Formatted")
            End If

            ' The modified flags are set even when the new value equals the old one.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("DepositBursary2Amt", ov, True)
        End Set
    End Property

    Public ReadOnly Property DepositBursary2Amt_Label As String
        Get
            Dim ds As String = ""
            ' A False answer from the label hook switches to the shared text lookup with this
            ' column's default caption.
            If UserGetLabelDsc("DepositBursary2Amt", ds) = False Then
                ds = EnsembleViewModel.GetTextString("DepositBursary2Amt", "Deposit Bursary 2Amt")
            End If
            Return ds
        End Get
    End Property

    ''' <summary>
    ''' Under AutoHide, this field is hidden in view mode when the second deposit bursary amount is
    ''' 0, and is visible in every other mode.
    ''' </summary>
    Public ReadOnly Property DepositBursary2Amt_Visible As Boolean
        Get
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DepositBursary2Amt")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DepositBursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property DepositBursary2Amt_ToolTip As String
        Get
            ' A blank or Nothing result from the tooltip hook leads to the fixed prompt below.
            Dim ret As String = Me.UserDefinedToolTip("DepositBursary2Amt")
            If ret = "" Then
                ret = "Enter DepositBursary2Amt"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' With no hook text, a goods value of 50 would render as a currency string such as "£50.00"
    ''' under en-GB. The symbol and separators change with the current culture.
    ''' </summary>
    Public ReadOnly Property DepositGoodsValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("DepositGoodsValue", s) = False Then
                s = String.Format("{0:c}", Me.DepositGoodsValue)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "DepositGoodsValue")>
    Public Property DepositGoodsValue As Decimal
        Get
            ' Design mode yields 1 here too, so the formatted and visibility companions see a
            ' non-zero amount while designing.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            ' Bound ItemModel first, then the lookup object by column name. Without either, the
            ' result is 0.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.DepositGoodsValue
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositGoodsValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old goods value is saved before ChangePropertyValue can overwrite it.
            Dim ov As Decimal = Me.ItemModel.DepositGoodsValue
            ' The formatted companion is notified alongside the value because its text derives
            ' from this amount.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.DepositGoodsValue, value, "DepositGoodsValue") = True Then
                RaisePropertyChanged("DepositGoodsValue")
                RaisePropertyChanged("DepositGoodsValue_Formatted")
            End If

            ' The item is marked modified, then the parent collection if attached, then this view
            ' model, and only then is the old value reported.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("DepositGoodsValue", ov, True)
        End Set
    End Property

    Public ReadOnly Property DepositGoodsValue_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("DepositGoodsValue", ds) = False Then
                ds = EnsembleViewModel.GetTextString("DepositGoodsValue", "Deposit Goods Value")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property DepositGoodsValue_Visible As Boolean
        Get
            ' Zero hides this field only when the hook answers AutoHide and the view is in View
            ' mode. Hide and Show answers ignore the amount entirely.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DepositGoodsValue")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DepositGoodsValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property DepositGoodsValue_ToolTip As String
        Get
            ' A non-empty hook tooltip overrides the fixed "Enter DepositGoodsValue" prompt.
            Dim ret As String = Me.UserDefinedToolTip("DepositGoodsValue")
            If ret = "" Then
                ret = "Enter DepositGoodsValue"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Hook text is preferred. Otherwise the VAT amount goes through the culture-dependent "{0:c}"
    ''' currency format.
    ''' </summary>
    Public ReadOnly Property DepositVATValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("DepositVATValue", s) = False Then
                s = String.Format("{0:c}", Me.DepositVATValue)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "DepositVATValue")>
    Public Property DepositVATValue As Decimal
        Get
            ' Design mode returns 1 without touching ItemModel or the lookup object.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.DepositVATValue
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DepositVATValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The previous VAT value is captured for PropertyModified before the write.
            Dim ov As Decimal = Me.ItemModel.DepositVATValue
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.DepositVATValue, value, "DepositVATValue") = True Then
                RaisePropertyChanged("DepositVATValue")
                RaisePropertyChanged("DepositVATValue_Formatted")
            End If

            ' Everything from here runs even if the value did not actually change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("DepositVATValue", ov, True)
        End Set
    End Property

    Public ReadOnly Property DepositVATValue_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("DepositVATValue", ds) = False Then
                ' When the hook declines, the text lookup is keyed by "DepositVATValue" and falls
                ' back to the caption given here.
                ds = EnsembleViewModel.GetTextString("DepositVATValue", "Deposit VATValue")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property DepositVATValue_Visible As Boolean
        Get
            ' AutoHide hides the VAT amount in view mode when it is 0. Outside view mode it always
            ' shows.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DepositVATValue")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DepositVATValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property DepositVATValue_ToolTip As String
        Get
            ' An empty or Nothing tooltip from the hook gets replaced by the fixed prompt.
            Dim ret As String = Me.UserDefinedToolTip("DepositVATValue")
            If ret = "" Then
                ret = "Enter DepositVATValue"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' A nullable Guid with the same source order as the amounts. In design mode it returns a fixed
    ''' parsed Guid, and with no source it returns Nothing, which here stays a null Guid? rather
    ''' than becoming zero.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public Property DepositInvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With ItemModel present, the stored value is unwrapped when HasValue is True and
            ' Nothing is returned otherwise, so a missing ID reads as null.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                If Me.ItemModel.DepositInvoiceTransID.HasValue = True Then
                    Return Me.ItemModel.DepositInvoiceTransID.Value
                Else
                    Return Nothing
                End If
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Guid?)("DepositInvoiceTransID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The old nullable value is captured, possibly null, so PropertyModified can report a
            ' change to or from no ID.
            Dim ov As Guid? = Me.ItemModel.DepositInvoiceTransID
            ' Only the ID's own name is raised here, since no formatted companion is derived from
            ' this value.
            If ChangePropertyValue(Of Guid?)(Me.ItemModel.DepositInvoiceTransID, value, "DepositInvoiceTransID") = True Then
                RaisePropertyChanged("DepositInvoiceTransID")
            End If

            ' As with the amounts, the item, its attached parent collection and this object are
            ' flagged even if ChangePropertyValue found no change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid?)("DepositInvoiceTransID", ov, True)
        End Set
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("DepositInvoiceTransID", ds) = False Then
                ds = EnsembleViewModel.GetTextString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return ds
        End Get
    End Property


    ''' <summary>
    ''' The check state mirrors whether an ID is stored, because the getter reads HasValue from the
    ''' ID property. Setting it to False clears the ID through the ID setter, which also marks the
    ''' record modified. Setting it to True leaves the ID as it is.
    ''' </summary>
    Public Property DepositInvoiceTransID_IsChecked As Boolean
        Get
            Return Me.DepositInvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' The previous check state is taken from HasValue before any clearing, so
            ' PropertyModified receives whether an ID existed beforehand.
            Dim ov As Boolean = Me.DepositInvoiceTransID.HasValue
            If value = True Then
            Else
                Me.DepositInvoiceTransID = Nothing
            End If
            ' Both the check state and the visibility flag are notified on every set, whether it
            ' was True or False. The visibility flag is notified because AutoHide for this field
            ' depends on the ID being present.
            RaisePropertyChanged("DepositInvoiceTransID_IsChecked")
            RaisePropertyChanged("DepositInvoiceTransID_Visible")
            PropertyModified(Of Boolean)("DepositInvoiceTransID_IsChecked", ov, True)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the amounts, AutoHide tests for a missing ID instead of zero. In view mode, a null ID
    ''' hides the field and a stored one shows it. Other modes always show it.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID_Visible As Boolean
        Get
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DepositInvoiceTransID")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DepositInvoiceTransID.HasValue = False Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property DepositInvoiceTransID_ToolTip As String
        Get
            ' The tooltip hook is asked first. A blank answer yields "Enter
            ' DepositInvoiceTransID".
            Dim ret As String = Me.UserDefinedToolTip("DepositInvoiceTransID")
            If ret = "" Then
                ret = "Enter DepositInvoiceTransID"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' A fee of 0 formats as the culture's zero currency text, for example "£0.00" under en-GB,
    ''' unless the hook supplies its own string.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Fee", s) = False Then
                s = String.Format("{0:c}", Me.Fee)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "Fee")>
    Public Property Fee As Decimal
        Get
            ' The design-mode fee is 1, so the companion properties never see zero while
            ' designing.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            ' The bound ItemModel fee is read directly. The lookup object is used only when no
            ' ItemModel is set.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.Fee
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("Fee")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The fee before the write is kept so PropertyModified can report it.
            Dim ov As Decimal = Me.ItemModel.Fee
            ' Fee and Fee_Formatted are notified together so the displayed currency text stays in
            ' step with the number.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.Fee, value, "Fee") = True Then
                RaisePropertyChanged("Fee")
                RaisePropertyChanged("Fee_Formatted")
            End If

            ' The item, parent collection and this object are marked modified even when the fee
            ' did not change.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Fee", ov, True)
        End Set
    End Property

    Public ReadOnly Property Fee_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("Fee", ds) = False Then
                ' The label key and default caption are both "Fee", so the text lookup falls back
                ' to the same word.
                ds = EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            ' Under AutoHide, a zero fee is hidden only in view mode. Any unrecognised hook answer
            ' hides the field regardless of the fee.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("Fee")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.Fee = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property Fee_ToolTip As String
        Get
            ' A non-empty hook tooltip takes precedence over the fixed "Enter Fee" prompt.
            Dim ret As String = Me.UserDefinedToolTip("Fee")
            If ret = "" Then
                ret = "Enter Fee"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The discount amount is formatted by the hook when it returns True, otherwise with the
    ''' current culture's currency pattern.
    ''' </summary>
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("DiscountCodeAmt", s) = False Then
                s = String.Format("{0:c}", Me.DiscountCodeAmt)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            ' Design mode shortcuts to 1 before any data source is checked.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            ' ItemModel is read first, then the lookup by "DiscountCodeAmt". If neither is
            ' available, the value is 0.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.DiscountCodeAmt
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("DiscountCodeAmt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old discount amount is captured for the modification report.
            Dim ov As Decimal = Me.ItemModel.DiscountCodeAmt
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") = True Then
                RaisePropertyChanged("DiscountCodeAmt")
                RaisePropertyChanged("DiscountCodeAmt_Formatted")
            End If

            ' Modified flags are set unconditionally after the change attempt.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("DiscountCodeAmt", ov, True)
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("DiscountCodeAmt", ds) = False Then
                ds = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            ' Under AutoHide, a zero discount is hidden in view mode and shown while editing.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("DiscountCodeAmt")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.DiscountCodeAmt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            ' A blank hook tooltip falls back to "Enter DiscountCodeAmt".
            Dim ret As String = Me.UserDefinedToolTip("DiscountCodeAmt")
            If ret = "" Then
                ret = "Enter DiscountCodeAmt"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The hook's formatted text wins. Otherwise, an amount of 75 renders as currency, for example
    ''' "£75.00" under en-GB.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Bursary1Amt", s) = False Then
                s = String.Format("{0:c}", Me.Bursary1Amt)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            ' The design-mode value is 1, like the other amounts.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.Bursary1Amt
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The first bursary amount before the change is kept for PropertyModified.
            Dim ov As Decimal = Me.ItemModel.Bursary1Amt
            ' The raw and formatted notifications fire only when ChangePropertyValue reports a
            ' real change.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary1Amt, value, "Bursary1Amt") = True Then
                RaisePropertyChanged("Bursary1Amt")
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If

            ' The modified state is set whether or not the value changed, with the parent
            ' collection flagged only while attached.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Bursary1Amt", ov, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("Bursary1Amt", ds) = False Then
                ' Without a hook label, the text lookup for "Bursary1Amt" falls back to "Bursary
                ' 1Amt".
                ds = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            ' With AutoHide, a zero Bursary1Amt disappears only in view mode. Hide and Show ignore
            ' the amount.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("Bursary1Amt")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.Bursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            ' The hook tooltip is used unless it is blank or Nothing.
            Dim ret As String = Me.UserDefinedToolTip("Bursary1Amt")
            If ret = "" Then
                ret = "Enter Bursary1Amt"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Hook formatting is preferred, and the "{0:c}" currency format follows the current culture.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Bursary2Amt", s) = False Then
                s = String.Format("{0:c}", Me.Bursary2Amt)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' Design mode returns 1 without consulting ItemModel or the lookup object.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.Bursary2Amt
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The old second bursary amount is saved for the modification report.
            Dim ov As Decimal = Me.ItemModel.Bursary2Amt
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.Bursary2Amt, value, "Bursary2Amt") = True Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If

            ' The item, its attached collection and this object are all flagged after the write
            ' attempt.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Bursary2Amt", ov, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("Bursary2Amt", ds) = False Then
                ds = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return ds
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            ' AutoHide hides a zero Bursary2Amt only in view mode. Unrecognised hook answers hide
            ' it.
            Dim bd As CheckVisibilityEnum = UserCodeCheckVisibility("Bursary2Amt")
            If bd = CheckVisibilityEnum.Hide Then
                Return False
            ElseIf bd = CheckVisibilityEnum.Show Then
                Return True

            ElseIf bd = CheckVisibilityEnum.AutoHide Then
                '***** Hide if 0 *****
                If Me.ViewMode = ViewModeEnum.View Then
                    '***** View Mode *****
                    If Me.Bursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    '***** Not View Mode *****
                    Return True
                End If

            Else
                '***** Huh? *****
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            ' An empty hook tooltip falls back to "Enter Bursary2Amt".
            Dim ret As String = Me.UserDefinedToolTip("Bursary2Amt")
            If ret = "" Then
                ret = "Enter Bursary2Amt"
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' The goods value is formatted by the hook when it returns True, otherwise as current-culture
    ''' currency.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("GoodsValue", s) = False Then
                s = String.Format("{0:c}", Me.GoodsValue)
            End If
            Return s
        End Get
    End Property


    <VSEditor("tblEventDelegate", "GoodsValue")>
    Public Property GoodsValue As Decimal
        Get
            ' Design mode returns 1 before any model access.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If

            ' The bound ItemModel goods value is preferred over the lookup object. With neither,
            ' the result is 0.
            If Me.ItemModel IsNot Nothing Then
                '***** Bindable object *****
                Return Me.ItemModel.GoodsValue
            ElseIf Me.LKEventDelegateViewModel IsNot Nothing Then
                '***** LookupBindable object *****
                Return Me.LKEventDelegateViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The prior goods value is captured so PropertyModified reports the amount before the
            ' change.
            Dim ov As Decimal = Me.ItemModel.GoodsValue
            ' GoodsValue_Formatted is raised together with GoodsValue because its text is computed
            ' from this amount.
            If ChangePropertyValue(Of Decimal)(Me.ItemModel.GoodsValue, value, "GoodsValue") = True Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("GoodsValue_Formatted")
            End If

            ' The modified flags are applied even if the same value was assigned again.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("GoodsValue", ov, True)
        End Set
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim ds As String = ""
            If UserGetLabelDsc("GoodsValue", ds) = False Then
                ' When the label hook returns False, the text lookup for "GoodsValue" defaults to
                ' "Goods Value".
                ds = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return ds
        End Get
    End Property


End Class
