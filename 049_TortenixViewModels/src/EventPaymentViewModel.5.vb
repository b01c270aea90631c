' Wraps one event-payment record held in ItemModel as a bindable view model, exposing the amounts
' Payment7 to Payment12, a one-character Status and three optional Guid links, each with label,
' visibility and tooltip companions. Getters read straight from ItemModel, or return fixed sample
' values when Bootstrapper.isDesignMode is set. Setters write through ChangePropertyValue, then
' mark the model, this item and, when attached, the parent collection as modified, and pass the
' prior value to PropertyModified. Companion properties first ask the user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and fall back to built-in
' defaults. The constructor stores ParentCollection and Attached, which the value setters and both
' parent lookups read later.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventPaymentViewModel
    Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region "Fields"

    ''' <summary>
    ''' The attribute carries the table and column names for this field. Payment7 through Payment12
    ''' all follow the same read, write and companion pattern described on Payment7.
    ''' </summary>
    <VSEditor("tblEventPayment", "Payment7")>
    Public Property Payment7 As Decimal
        Get
            ' In design mode a constant 1 is returned, so a designer shows a non-zero amount and
            ' the read-only zero check in Payment7_Visible does not hide it.
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment7
                Else
                    ' Nothing converted to Decimal is 0D, so an item without an ItemModel reads as
                    ' an amount of zero and, when visibility is NotSpecified, is hidden in
                    ' read-only view.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified at the
            ' end receives the amount as it was before this assignment.
            Dim OldValue As Decimal = ItemModel.Payment7
            ' Notifications for the value and its _Formatted companion are raised only when
            ' ChangePropertyValue returns True. The formatted text is derived from this amount, so
            ' both must be refreshed together or bindings would show a stale currency string.
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment7, value, "Payment7") Then
                RaisePropertyChanged("Payment7")
                RaisePropertyChanged("Payment7_Formatted")
            End If
            ' The modified flags below are set whether or not ChangePropertyValue reported a
            ' change. Assigning the same amount again still marks the model, this item and, if
            ' attached, the parent collection as modified.
            ItemModel.MarkAsModified()
            ' Only an attached item, one the constructor added to ParentCollection.vmList, pushes
            ' the dirty flag up to its collection.
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment7", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills FieldLabel and returns True when a user-defined label exists.
    ''' Otherwise the label is looked up by key through EnsembleViewModel.GetTextString, with
    ''' "Payment 7" passed alongside the key.
    ''' </summary>
    Public ReadOnly Property Payment7_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Payment7", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment7", "Payment 7")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' A user override always wins: Hidden or Visible from UserCodeCheckVisibility is returned as
    ''' is. Under NotSpecified, the field is hidden only in read-only view when the amount is zero.
    ''' Example: ReadOnly with Payment7 = 0 gives False, ReadOnly with 12.50 gives True, and any
    ''' other view mode gives True even for 0.
    ''' </summary>
    Public ReadOnly Property Payment7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment7")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment7 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled falls through to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty string from UserDefinedToolTip selects the fixed prompt. In Visual Basic a Nothing
    ''' string also compares equal to "", so a hook returning Nothing gets the same fallback.
    ''' </summary>
    Public ReadOnly Property Payment7_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("Payment7")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment7"
            End If
            Return FieldToolTip
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the text; otherwise "{0:c}" renders Payment8 as currency in
    ''' the current culture. Under en-US, for example, 1234.5 becomes "$1,234.50", and the
    ''' design-mode value 1 becomes "$1.00".
    ''' </summary>
    Public ReadOnly Property Payment8_Formatted As String
        Get
            Dim FieldFormatted As String = ""
            If UserGetFormattedValue("Payment8", FieldFormatted) = False Then
                FieldFormatted = String.Format("{0:c}", Payment8)
            End If
            Return FieldFormatted
        End Get
    End Property

    <VSEditor("tblEventPayment", "Payment8")>
    Public Property Payment8 As Decimal
        Get
            ' Returns the design-mode constant 1, the model value, or zero when ItemModel is
            ' missing, in the same way as Payment7.
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment8
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' Captured before the write so the change record carries the previous amount.
            Dim OldValue As Decimal = ItemModel.Payment8
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment8, value, "Payment8") Then
                RaisePropertyChanged("Payment8")
                RaisePropertyChanged("Payment8_Formatted")
            End If
            ' Runs even when ChangePropertyValue found the value unchanged.
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment8", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment8_Label As String
        Get
            Dim FieldLabel As String = ""
            ' Falls back to the text lookup keyed "Payment8" when no user label is defined.
            If UserGetLabelDsc("Payment8", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment8", "Payment 8")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Payment7_Visible: in read-only view a zero Payment8 is hidden unless the user
    ''' hook returns Hidden or Visible.
    ''' </summary>
    Public ReadOnly Property Payment8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment8")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment8 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment8_ToolTip As String
        Get
            ' Empty or Nothing from the hook selects the fixed prompt.
            Dim FieldToolTip As String = UserDefinedToolTip("Payment8")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment8"
            End If
            Return FieldToolTip
        End Get
    End Property

    Public ReadOnly Property Payment9_Formatted As String
        Get
            Dim FieldFormatted As String = ""
            ' The formatted text is computed on each read from Payment9, so it reflects the value
            ' at the moment the binding asks for it.
            If UserGetFormattedValue("Payment9", FieldFormatted) = False Then
                FieldFormatted = String.Format("{0:c}", Payment9)
            End If
            Return FieldFormatted
        End Get
    End Property

    <VSEditor("tblEventPayment", "Payment9")>
    Public Property Payment9 As Decimal
        Get
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment9
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' The old amount is taken before the write for the PropertyModified call below.
            Dim OldValue As Decimal = ItemModel.Payment9
            ' A True result triggers both notifications. A False result raises neither, but the
            ' dirty flags below are still set.
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment9, value, "Payment9") Then
                RaisePropertyChanged("Payment9")
                RaisePropertyChanged("Payment9_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' For a detached item, the collection's Modified flag is left untouched.
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment9", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment9_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Payment9", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment9", "Payment 9")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property Payment9_Visible As Boolean
        Get
            ' Example: an amount of -5 in read-only view is non-zero, so it is shown. Only exactly
            ' zero hides the field under NotSpecified.
            Select Case UserCodeCheckVisibility("Payment9")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment9 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment9_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("Payment9")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment9"
            End If
            Return FieldToolTip
        End Get
    End Property

    Public ReadOnly Property Payment10_Formatted As String
        Get
            Dim FieldFormatted As String = ""
            ' Currency text for Payment10 comes from the hook when it returns True, otherwise from
            ' "{0:c}".
            If UserGetFormattedValue("Payment10", FieldFormatted) = False Then
                FieldFormatted = String.Format("{0:c}", Payment10)
            End If
            Return FieldFormatted
        End Get
    End Property

    <VSEditor("tblEventPayment", "Payment10")>
    Public Property Payment10 As Decimal
        Get
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment10
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' Same write-through sequence as the other amounts: capture the old value, write,
            ' notify on change, set the dirty flags, then record the change.
            Dim OldValue As Decimal = ItemModel.Payment10
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment10, value, "Payment10") Then
                RaisePropertyChanged("Payment10")
                RaisePropertyChanged("Payment10_Formatted")
            End If
            ItemModel.MarkAsModified()
            ' ParentCollection is read here only when Attached is True.
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment10", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment10_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Payment10", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment10", "Payment 10")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property Payment10_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment10")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' When the user hook gives NotSpecified, only read-only view tests the amount;
                    ' in editing views a zero stays visible so it can be entered.
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment10 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment10_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("Payment10")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment10"
            End If
            Return FieldToolTip
        End Get
    End Property

    Public ReadOnly Property Payment11_Formatted As String
        Get
            Dim FieldFormatted As String = ""
            ' Payment11 follows the same formatted, label, visibility and tooltip pattern as the
            ' amounts above.
            If UserGetFormattedValue("Payment11", FieldFormatted) = False Then
                FieldFormatted = String.Format("{0:c}", Payment11)
            End If
            Return FieldFormatted
        End Get
    End Property

    <VSEditor("tblEventPayment", "Payment11")>
    Public Property Payment11 As Decimal
        Get
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment11
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' OldValue is the amount before ChangePropertyValue runs.
            Dim OldValue As Decimal = ItemModel.Payment11
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment11, value, "Payment11") Then
                RaisePropertyChanged("Payment11")
                RaisePropertyChanged("Payment11_Formatted")
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment11", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment11_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Payment11", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment11", "Payment 11")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property Payment11_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment11")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' Example: ReadOnly with Payment11 = 0.00 hides the field, because 0.00 equals
                    ' 0 as a Decimal.
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment11 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment11_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("Payment11")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment11"
            End If
            Return FieldToolTip
        End Get
    End Property

    Public ReadOnly Property Payment12_Formatted As String
        Get
            Dim FieldFormatted As String = ""
            ' Payment12 is the last amount field in this group. Its formatted text falls back to
            ' currency formatting when the hook supplies nothing.
            If UserGetFormattedValue("Payment12", FieldFormatted) = False Then
                FieldFormatted = String.Format("{0:c}", Payment12)
            End If
            Return FieldFormatted
        End Get
    End Property

    <VSEditor("tblEventPayment", "Payment12")>
    Public Property Payment12 As Decimal
        Get
            If (Bootstrapper.isDesignMode) Then
                Return 1
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Payment12
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Decimal)
            ' The previous amount is captured for the change record.
            Dim OldValue As Decimal = ItemModel.Payment12
            If ChangePropertyValue(Of Decimal)(ItemModel.Payment12, value, "Payment12") Then
                RaisePropertyChanged("Payment12")
                RaisePropertyChanged("Payment12_Formatted")
            End If
            ' The model is marked whether or not the value changed.
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Decimal)("Payment12", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Payment12_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Payment12", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("Payment12", "Payment 12")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property Payment12_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Payment12")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' Read-only view hides a zero Payment12 when the user hook does not decide.
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (Payment12 = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Payment12_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("Payment12")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Payment12"
            End If
            Return FieldToolTip
        End Get
    End Property

    ''' <summary>
    ''' Status is a string column; the attribute limits it to one character. The getter returns
    ''' placeholder text in design mode and Nothing when ItemModel is missing.
    ''' </summary>
    <VSEditor("tblEventPayment", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Status Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.Status
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: ItemModel.Status keeps its value and no
            ' modified flag or change record is produced. An empty string is not Nothing, so it is
            ' written normally and marks the item modified.
            If (value IsNot Nothing) Then
                Dim OldValue As String = ItemModel.Status
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    ' Status has no formatted companion, so only one notification is raised.
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("Status", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("Status", FieldLabel) = False Then
                ' Key and fallback text are both "Status" when no user label exists.
                FieldLabel = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return FieldLabel
        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        ' Visual Basic string equality treats Nothing as equal to "". In read-only
                        ' view, both an empty and a missing Status therefore hide the field when
                        ' no user override applies.
                        If (Status = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            ' Empty or Nothing from the tooltip hook gives the fixed prompt.
            Dim FieldToolTip As String = UserDefinedToolTip("Status")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter Status"
            End If
            Return FieldToolTip
        End Get
    End Property

    ''' <summary>
    ''' CardTransaction is an optional Guid link. The getter returns ItemModel.CardTransaction only
    ''' when it has a value, so an absent link, or a missing ItemModel, reads as a Nullable without
    ''' a value.
    ''' </summary>
    <VSEditor("tblEventPayment", "CardTransaction")>
    Public Property CardTransaction As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                ' Any parsed Guid has HasValue True, so in design mode the _IsChecked and _Visible
                ' companions act as if a link exists.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then
                    If ItemModel.CardTransaction.HasValue Then
                        Return ItemModel.CardTransaction
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' OldValue is inferred as Guid? from the model, so a no-value state is passed through
            ' to PropertyModified unchanged.
            Dim OldValue = ItemModel.CardTransaction
            ' Assigning Nothing clears the link; the dirty flags below are set either way.
            If ChangePropertyValue(Of Guid?)(ItemModel.CardTransaction, value, "CardTransaction") Then
                RaisePropertyChanged("CardTransaction")
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid?)("CardTransaction", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("CardTransaction", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("CardTransaction", "Card Transaction")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' _IsChecked mirrors whether a link exists. Setting False clears CardTransaction through its
    ''' own setter, which marks the item modified and records that change. Setting True creates no
    ''' value, so with no link the getter still returns False afterwards.
    ''' </summary>
    Public Property CardTransaction_IsChecked As Boolean
        Get
            Return CardTransaction.HasValue
        End Get
        Set(value As Boolean)
            ' Read before any clearing, so the change record holds the state before this
            ' assignment.
            Dim OldValue As Boolean = CardTransaction.HasValue
            If (value = False) Then
                CardTransaction = Nothing
            End If
            ' _Visible is re-notified because its read-only rule depends on HasValue, which a
            ' False assignment may just have changed.
            RaisePropertyChanged("CardTransaction_IsChecked")
            RaisePropertyChanged("CardTransaction_Visible")
            ' Logged under the _IsChecked name, in addition to the CardTransaction record the
            ' value setter writes when value is False.
            PropertyModified(Of Boolean)("CardTransaction_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' In read-only view, a link without a value hides the field unless the user
                    ' hook decides.
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        If (CardTransaction.HasValue = False) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardTransaction_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("CardTransaction")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter CardTransaction"
            End If
            Return FieldToolTip
        End Get
    End Property

    ''' <summary>
    ''' CardSchedule is another optional Guid link and follows the same pattern as CardTransaction.
    ''' </summary>
    <VSEditor("tblEventPayment", "CardSchedule")>
    Public Property CardSchedule As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then
                    If ItemModel.CardSchedule.HasValue Then
                        Return ItemModel.CardSchedule
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' The prior nullable value is kept for PropertyModified.
            Dim OldValue = ItemModel.CardSchedule
            If ChangePropertyValue(Of Guid?)(ItemModel.CardSchedule, value, "CardSchedule") Then
                RaisePropertyChanged("CardSchedule")
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid?)("CardSchedule", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardSchedule_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("CardSchedule", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("CardSchedule", "Card Schedule")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Unchecking clears CardSchedule through its setter; checking does not create a Guid, so the
    ''' box reads back checked only once a value is assigned.
    ''' </summary>
    Public Property CardSchedule_IsChecked As Boolean
        Get
            Return CardSchedule.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = CardSchedule.HasValue
            If (value = False) Then
                CardSchedule = Nothing
            End If
            ' _Visible depends on HasValue, so it is refreshed together with the checkbox state.
            RaisePropertyChanged("CardSchedule_IsChecked")
            RaisePropertyChanged("CardSchedule_Visible")
            PropertyModified(Of Boolean)("CardSchedule_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property CardSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardSchedule")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        ' No value in read-only view means hidden under NotSpecified.
                        If (CardSchedule.HasValue = False) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CardSchedule_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("CardSchedule")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter CardSchedule"
            End If
            Return FieldToolTip
        End Get
    End Property

    ''' <summary>
    ''' InvoiceTransID is the third optional Guid link, with the same getter, setter and companions
    ''' as CardTransaction.
    ''' </summary>
    <VSEditor("tblEventPayment", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If (ItemModel IsNot Nothing) Then
                    If ItemModel.InvoiceTransID.HasValue Then
                        Return ItemModel.InvoiceTransID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' Captured before the write for the change record.
            Dim OldValue = ItemModel.InvoiceTransID
            If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                RaisePropertyChanged("InvoiceTransID")
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of Guid?)("InvoiceTransID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim FieldLabel As String = ""
            If UserGetLabelDsc("InvoiceTransID", FieldLabel) = False Then
                FieldLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return FieldLabel
        End Get
    End Property

    ''' <summary>
    ''' Example: with InvoiceTransID set, assigning False sets it to Nothing, and the getter then
    ''' returns False. Assigning True while it is Nothing leaves it Nothing.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            Return InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = InvoiceTransID.HasValue
            If (value = False) Then
                InvoiceTransID = Nothing
            End If
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            RaisePropertyChanged("InvoiceTransID_Visible")
            PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If (ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly) Then
                        ' In read-only view, an empty link is hidden under NotSpecified.
                        If (InvoiceTransID.HasValue = False) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            Dim FieldToolTip As String = UserDefinedToolTip("InvoiceTransID")
            If (FieldToolTip = "") Then
                FieldToolTip = "Enter InvoiceTransID"
            End If
            Return FieldToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A positive width from UserGetFormWidth wins; zero or negative falls back to 800. The hook is
    ''' called twice, once for the test and once for the result, so the returned width is the second
    ''' call's answer. Example: 1024 gives 1024, and 0 or -1 gives 800.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer

        Get

            If (UserGetFormWidth() > 0) Then

                Return UserGetFormWidth()

            Else

                Return 800

            End If

        End Get

    End Property

    ''' <summary>
    ''' Same rule as FormWidth with a fallback of 300: a positive UserGetFormHeight result is
    ''' returned, anything else gives 300.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer

        Get

            If (UserGetFormHeight() > 0) Then

                Return UserGetFormHeight()

            Else

                Return 300

            End If

        End Get

    End Property

    ''' <summary>
    ''' A pass-through that returns Nothing instead of dereferencing when the item has no parent
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel

        Get

            If (ParentCollection Is Nothing) Then

                Return Nothing

            Else

                Return ParentCollection.ParentRecordCardViewModel

            End If

        End Get

    End Property

    ''' <summary>
    ''' Returns Nothing when the item has no parent collection; otherwise it returns the
    ''' collection's container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel

        Get

            If (ParentCollection Is Nothing) Then

                Return Nothing

            Else

                Return ParentCollection.ParentContainerViewModel

            End If

        End Get

    End Property

#Region "Constructor/Destructor"

    ''' <summary>
    ''' ParentCollection and Attached are stored before the attach step so later setters can use
    ''' them. With Attach False, the item keeps ParentCollection for the parent lookups but is not
    ''' added to vmList, and its setters never set the collection's Modified flag.
    ''' </summary>
    Public Sub New(ParentCollection As EventPaymentViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        If (Attach = True) Then
            Me.ParentCollection.vmList.Add(Me)
        End If

        ' Initialisation runs last, after the parent link is in place.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Selects the first tab and sets the item type text. The menu toolbar is built only outside
    ''' design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0

        ItemTypeDsc = "EventPayments"
        ' DefineMenuToolBar runs only at run time, so a view model created by a designer has no
        ' toolbar.
        If (Bootstrapper.isDesignMode = False) Then
            DefineMenuToolBar()
        End If
    End Sub

#End Region

#Region "Public Procedures"

    Protected Overrides Sub LoadLinkedTables()

    End Sub

#End Region

End Class
